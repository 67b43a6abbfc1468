' Runs two main-form actions that hand work to outside executables, wait for them, and exchange
' data with them only through files. The simulation action can first run a licence check through
' sim1.exe. When the .spf file is missing or tiny, it rebuilds the design file through
' DESIGNFILE_OUT.exe. It then writes the net file and small handoff files under PUT_DIR, starts
' the simulator and puts the form into its simulation menu state. The design-file import copies
' the layer set into POST_DIR under a format-specific base name, runs the matching importer and,
' if a PDT file came out, loads the board and rebuilds its derived data. Both paths poll the
' child's exit code with DoEvents so the window keeps responding.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft
Imports System.Math
Imports System.IO
Imports Common
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.Declare_System
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports LicenseKey
Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form
#Region "変数定義"
#Region "       型定義再掲（Partial対応）"

#End Region
#Region "       定数定義"

#End Region
#Region "       変数定義"

#End Region
#End Region
#Region "メニュー処理(シュミレーション）"
    Private Sub SIMYU_Click()
        Dim Dum As Integer
        On Error GoTo ErrorHandler
        Dim SIMKIND As String
        Dim DSN_OC, sPath, Temp, filen2 As String
        Dim dsnfilen, mitusa, FILE_DATA As String
        Dim STSS As Integer
        Dim k, i As Integer

        Call UNLOAD_MINI_FORM(99)
        MENU_code = 999
        If M_USER_SW = 1 Then
            Call M_USER_ERR()
            Exit Sub
        End If
        ' For the licence check, "NG" is written first so that the file reads as a failure unless
        ' sim1.exe overwrites it with the exact success line tested below.
        If PayViewSim = 2 Then
            filen2 = PUT_DIR & "Sim1_file.tmp"
            FileOpen(1, filen2, OpenMode.Output)
            PrintLine(1, "NG")
            FileClose(1)
            sPath = EXE_DIR & "\sim1.exe Licence_Check"
            PID = Shell(sPath, AppWinStyle.NormalFocus)
            If PID = 0 Then
                MsgBox(ResourcesGetString(8439), 0 + 0 + 0, ResourcesGetString(1562))
                Call MENU_LOCK_OFF()
                Exit Sub
            End If
' The loop spins on GetExitCodeProcess until the code is no longer 259, which Windows reports
' while a process is still running, and it pumps UI messages on each pass.
OTYUU_SIM0:
            k = OpenProcess(&H1F0FFF, 1, PID)
            Dum = 0
            i = GetExitCodeProcess(k, Dum)
            System.Windows.Forms.Application.DoEvents()
            i = CloseHandle(k)
            If Dum = 259 Then   'ｼｭﾐﾚｰｼｮﾝの起動フラグがセットされていたら繰り返し
                GoTo OTYUU_SIM0
            End If
            FileOpen(1, filen2, OpenMode.Input)
            FILE_DATA = LineInput(1)
            FileClose(1)
            If FILE_DATA <> "###Licence_Check ok###" Then
                MsgBox(ResourcesGetString(8690), 0 + 0 + 0, ResourcesGetString(1562))
                Exit Sub
            End If
        End If

        mitusa = GetFileNameNoExt(B_FILE_NAME)
        dsnfilen = PUT_DIR & mitusa
        ' Sizes of 50 bytes or less count as having no usable design data. A missing file also
        ' lands here, since the handler turns file-not-found into size 0. In that case the old
        ' .spt, .dsn and SIM.SIM outputs are removed and regenerated.
        If GetFileSize(ChangeExtention(dsnfilen, "spf"), -1) <= 50 Then
            Call DirectoryClear(PUT_DIR, mitusa & "_*.spt")
            Call FileDelete(ChangeExtention(dsnfilen, "dsn"))
            Call FileDelete(TEMP_DIR & "SIM.SIM")
            Call DirectoryClear(TEMP_DIR, "DUMMY.*")
            Temp = TEMP_DIR & "DUMMY.PCB"
            My.Forms.work_dw.P1.Cursor = WCursor
            MENU_code = 181
            ' MENU_code is raised to 181 only while the board is saved to DUMMY.PCB and is then
            ' restored to 999.
            Call SAVE_BACK_FILE(Temp, 1)
            MENU_code = 999
            ' The arguments are joined with commas and wrapped in one pair of quotes so that the
            ' tool gets a single argument. Str puts a space before positive numbers, so MODELNO 3
            ' and board type 1 give "TEMP_DIR\DUMMY.PCB,PUT_DIR\name, 3, 1, 1".
            DSN_OC = Temp & "," & dsnfilen & "," & Str(MODELNO) & "," & Str(DATA_BOARD_TYPE) & ", 1"
            DSN_OC = Chr(34) & DSN_OC & Chr(34)

            sPath = EXE_DIR & "\DESIGNFILE_OUT.exe " & DSN_OC

            PIDdsn = Shell(sPath, AppWinStyle.NormalFocus)
            If PIDdsn = 0 Then
                MsgBox(ResourcesGetString(8438), 0 + 0 + 0, ResourcesGetString(1562))
                Call DirectoryClear(TEMP_DIR, "DUMMY.*")
                Call MENU_NAME_DISP()
                Exit Sub
            End If

' Every 2 seconds the code checks whether SIM.SIM has content. While it is empty and
' DESIGNFILE_OUT.exe is still running it waits again, and an empty file after the exporter ends
' counts as failure.
OTYUU_SIM:
            SIMKIND = TEMP_DIR & "SIM.SIM"
            System.Windows.Forms.Application.DoEvents()
            Call Sleep(2000)
            System.Windows.Forms.Application.DoEvents()
            STSS = FileLen(SIMKIND)
            If STSS < 1 Then
                k = OpenProcess(&H1F0FFF, 1, PIDdsn)
                i = GetExitCodeProcess(k, Dum)
                System.Windows.Forms.Application.DoEvents()
                i = CloseHandle(k)
                If Dum = 259 Then
                    GoTo OTYUU_SIM
                End If
                'ｼｭﾐﾚｰｼｮﾝの起動フラグが落ちている
                MsgBox(ResourcesGetString(8550), 0 + 0 + 0, ResourcesGetString(1562))
                Exit Sub
            End If
            FileOpen(1, SIMKIND, OpenMode.Input)
            DSN_OC = LineInput(1)
            FileClose(1)
            If DSN_OC = "NG" Then
                MsgBox(ResourcesGetString(8550), 0 + 0 + 0, ResourcesGetString(1562))
                Exit Sub
            End If
            ' A design file under 10 bytes is treated as a failed export even when SIM.SIM did not
            ' report NG.
            STSS = FileLen(ChangeExtention(dsnfilen, "dsn"))
            If STSS < 10 Then
                MsgBox(ResourcesGetString(8437), 0 + 0 + 0, ResourcesGetString(1562))
                Exit Sub
            End If
        End If
        Call DirectoryClear(TEMP_DIR, "DUMMY.*")
        Call FileDelete(ChangeExtention(dsnfilen, "pad"))
        ' The board's own .SIM file is used when it holds more than 2 bytes; otherwise a bare
        ' four-section PADS2000 skeleton is written in its place.
        STSS = FileLen(ChangeExtention(B_FILE_NAME, "SIM"))
        If STSS > 2 Then
            FileCopy(ChangeExtention(B_FILE_NAME, "SIM"), dsnfilen)
        Else
            FileOpen(1, dsnfilen, OpenMode.Output)
            PrintLine(1, "*PADS2000*")
            PrintLine(1, "*PART*")
            PrintLine(1, "*NET*")
            PrintLine(1, "*END*")
            FileClose(1)
        End If
        ' The simulation tables are emptied before the simulator starts, so nothing from an
        ' earlier session remains.
        crctb = 0
        ReDim rctb(0)
        ReDim SimPin(0)
        ' The handoff files pass the base file name, a "New Project" marker and an input mode.
        ' Simf is set to 0 just before the mode is chosen, so the mode written is "Input".
        FileOpen(1, PUT_DIR & "Sim1_file.tmp", OpenMode.Output)
        PrintLine(1, mitusa)
        FileClose(1)
        FileOpen(1, PUT_DIR & "Sim_file.tmp", OpenMode.Output)
        PrintLine(1, "New Project")
        Simf = 0
        FileClose(1)
        FileOpen(1, PUT_DIR & "Sim1_in.tmp", OpenMode.Output)
        If Simf <> 0 Then
            PrintLine(1, "Non")
        Else
            PrintLine(1, "Input")
        End If
        FileClose(1)
        ' The timer is stopped while the simulator starts, and timer1_sw tells it which mode to
        ' resume in. It is re-enabled only after the menus are set up.
        Timer1.Enabled = False
        timer1_sw = MENU_SURFACE
        If PayViewSim = 1 Then
            sPath = EXE_DIR & "\sim1.exe 1 VIEW"
        Else
            sPath = EXE_DIR & "\sim1.exe ELECTRO.SIM VIEW"
        End If
        PID = Shell(sPath, AppWinStyle.NormalFocus)
        If PID = 0 Then
            MsgBox(ResourcesGetString(8439), 0 + 0 + 0, ResourcesGetString(1562))
            Exit Sub
        End If
        MENU_code = 181
        Call DISP_INIT()
        Call SELECT_DATA_clear(1)
        Call DISP_SEL_INIT()
        Call MENU_NAME_DISP()
        Call MSG_DISP(227)
        Call MENU_LOCK_ON()
        MENU_lock_sw = 0
        a(6).Enabled = True    '読み込み機能最適化
        yoko.Enabled = True   '高速化対応
        Me.tbrButton.Enabled = True
        Timer1.Enabled = True
        Exit Sub
ErrorHandler:
        ' Error 53 is file-not-found, which FileLen raises for a missing file. Resume Next
        ' continues after the failing statement with STSS at 0, so a missing file takes the same
        ' path as an empty one, and other errors are skipped the same way.
        If Err.Number = 53 Then
            STSS = 0
        End If
        Resume Next
    End Sub
#End Region

#Region "DESIGN FILE　入力処理"
    Public Sub DSN_IN(ByRef tp As Short)
        Dim sPath, alllayr, dspath, S_PATH As String
        Dim j As Short
        Dim ok As Integer
        Dim dsnfilen As String
        Dim destfile As String = ""
        Dim cmdParam As String
        Dim temp2 As String = ""
        Dim hProcess, lpExitCode As Integer
        On Error GoTo ErrorHandler

        Call UNLOAD_MINI_FORM(99)
        Call Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Call SetInitialize()

        ' The format code picks the base name given to the copied layer files and the importer to
        ' run. For any value other than 1 to 3, both stay empty.
        Select Case tp
            Case 1
                destfile = "DesignFile."
                temp2 = "\DesignFileIn.exe" & Chr(34) & " " & Chr(34)
            Case 2
                destfile = "ExpeditionFile."
                temp2 = "\Exp_In.exe" & Chr(34) & " " & Chr(34)
            Case 3
                destfile = "AllegroFile."
                temp2 = "\Allegro_In.exe" & Chr(34) & " " & Chr(34)
        End Select

        alllayr = SYS_DIR & "GBR"
        dspath = POST_DIR

        ' POST_DIR is emptied, and each file in SYS_DIR\GBR is then copied in under the chosen
        ' base name with its extension kept. For example, x.GTL becomes DesignFile.GTL.
        DirectoryClear(dspath, "*.*")
        For Each finfo As IO.FileInfo In InnerFiles(alllayr, "*.*")
            S_PATH = destfile & GetFileExtention(finfo.Name)
            finfo.CopyTo(dspath & S_PATH, True)
        Next
        dsnfilen = dspath & destfile & "pcb"

        On Error Resume Next
        On Error GoTo ErrorHandler

        If CmdLine <> "" Then
            cmdParam = " " & Chr(34) & CmdLine & Chr(34)
        Else
            cmdParam = ""
        End If
        CmdLine = ""

        ' temp2 closes the quote around the exe path and opens the one around the board path. For
        ' tp 2 this gives "EXE_DIR\Exp_In.exe" "POST_DIR\ExpeditionFile.pcb" 1, plus any saved
        ' command line, which is used only once.
        sPath = Chr(34) & EXE_DIR & temp2 & dsnfilen & Chr(34) & " 1" & cmdParam

        Dim PID As Object = Shell(sPath, AppWinStyle.NormalFocus)
        hProcess = OpenProcess(&H1F0FFF, 1, PID)
        ' The loop blocks here, though UI messages keep flowing, until the importer exits.
        Do
            ok = GetExitCodeProcess(hProcess, lpExitCode)
            System.Windows.Forms.Application.DoEvents()
        Loop While lpExitCode = 259
        ok = CloseHandle(hProcess)
        ' An empty PDT output means the import produced nothing, so the current board is left
        ' untouched.
        If FileLen(POST_DIR & destfile & "PDT") = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        B_FILE_NAME = PCB_DIR & destfile & "pcb"

        Call PELRANO_COPY("Post")
        TASK_PASS = ""
        dsnfilen = ChangeExtention(B_FILE_NAME, "PID")
        Dim oClass As FileAccessor = New FileAccessor
        ' Board identity data is read from the .PID file beside the new board before PCB_LOAD, and
        ' the stale .VSW is deleted.
        oClass.GetAllData(dsnfilen, PCB_ID)
        Call FileDelete(ChangeExtention(B_FILE_NAME, "VSW"))
        Call PCB_LOAD(B_FILE_NAME, False, 0, 0)
        Call PCB_LOAD_OKOK()
        Call DirectoryClear(GetFilePath(B_FILE_NAME), ChangeExtention(GetFileName(B_FILE_NAME), "*"))
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' For slots 1 to 255, SetKASI(j, 0) is called on the active base file wherever the slot's
        ' flg and KASI are both set.
        For j = 1 To 255
            With DataSetLibrary.FilePackage.BoadFileModule.TF_IX(j)
                If .flg Then
                    With DataSetLibrary.FilePackage.BoadFileModule.TF_IX(j)
                        If .KASI Then
                            DataSetLibrary.DataSet.ActiveBaseFile.Tfix.SetKASI(j, 0)
                        End If
                    End With
                End If
            End With
        Next
        ok = -1
        DataSetLibrary.DataSet.Instance.CppFacade.CppDataMinMax()
        ' The join returns a count, or a negative value when there is nothing to join. Only a
        ' non-negative count resizes Tfdt and pulls the joined data.
        ok = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcSpcJoin()
        If ok >= 0 Then
            DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ReDimDatas(False, ok)
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcSpcGetJ()
        End If
        Call PickAll()
        Call MapAll()
        Call BUHIN_HASEI_BACH(4)
        Call DISP_TF_DT_CALL(1, 0)
        System.Windows.Forms.Application.DoEvents()
        ' Picking and mapping run a second time, after the part generation and redisplay have
        ' changed the data.
        Call PickAll()
        Call MapAll()
        Call SetJunction(0)
        BoardType = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
' The cursor is restored, and the error number and text are shown. The sub then ends without
' undoing any steps already taken.
ErrorHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox(ResourcesGetString(2190) & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
#End Region

End Class
