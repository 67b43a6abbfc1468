' Runs the CLIP form's startup, zoom selection, timer-driven archive handling and shutdown, tied
' together by shared module-level state such as BAI, B_FILE_NAME, COMP_SW, END_SW and UPDATE_sw.
' On load the form is sized to the primary screen, working directories are created and CUT_VR
' records are read from CUTV.TXT. The command line then picks a path: a file argument is copied
' and recompiled or unzipped, "1" runs the unzip menu action, and otherwise PostCheck decides
' whether to launch PCB_M.exe. _timer_zip uses its Tag as a state: 0 polls for output files, and 1
' and 2 install the new SSS.ZIP as the current file. A user close is routed through UNLOAD_PROC,
' which may save and zip first and sets END_SW so that timer state 1 ends the process.
Imports Common
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports Common.Declare_System
Partial Friend Class CLIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 to 4 maps to a zoom factor BAI of 1 to 5, 5 maps to 0.5 and 6 maps to 0.25. The
    ''' handler then updates the menu checks, the title, the view origin and the scaled line width.
    ''' </summary>
    Public Sub Czoom_Click(ByRef Index As Short)
        Dim i As Short
        Dim ue As Single
        ' All seven zoom items are cleared first so that only the chosen one ends up checked.
        For i = 0 To 6
            mn_Zoom(i).Checked = False
        Next i

        ue = B_L + B_W / 2
        ue = B_T + B_H / 2

        ' An Index outside 0 to 6 matches no case and leaves BAI at its previous value.
        Select Case Index
            Case 0
                BAI = 1
            Case 1
                BAI = 2
            Case 2
                BAI = 3
            Case 3
                BAI = 4
            Case 4
                BAI = 5
            Case 5
                BAI = 0.5
            Case 6
                BAI = 0.25
        End Select
        mn_Zoom(Index).Checked = True

        ' The "0.0#" format shows at least one decimal, so a BAI of 2 shows as "2.0" and a BAI of
        ' 0.25 shows as "0.25".
        Text = TTL0 + "        " + B_FILE_NAME + ResourcesGetString(38) + Format(BAI, "0.0#")

        MADO_W = ClientRectangle.Width

        ' When the client width divided by the zoom is still smaller than BACK_W, the image is
        ' wider than the window and the current origin B_L/B_T is kept. Otherwise the origin
        ' resets to 0,0. For example, a width of 1000 at BAI 2 gives 500, so with a BACK_W of 800
        ' the origin is kept.
        If MADO_W / BAI < BACK_W Then
        Else
            B_L = 0
            B_T = 0
        End If

        ZOOM_SW = 0

        ' The drawing width follows the selected line sample, LN_0 to LN_2, with any other
        ' LINE_W_SW value using LN_3, multiplied by the current zoom.
        Select Case LINE_W_SW
            Case 0
                LINE_HABA = (LN_0.BorderWidth * BAI)
            Case 1
                LINE_HABA = (LN_1.BorderWidth * BAI)
            Case 2
                LINE_HABA = (LN_2.BorderWidth * BAI)
            Case Else
                LINE_HABA = (LN_3.BorderWidth * BAI)
        End Select
        ' A product of zero is raised to 1, so LINE_HABA never stays at zero.
        If LINE_HABA = 0 Then LINE_HABA = 1
    End Sub

    ''' <summary>
    ''' A close started by the user is cancelled here and handed to UNLOAD_PROC, which decides
    ''' whether to save and ends the process itself. Any other close reason keeps the original
    ''' Cancel value and lets the form close.
    ''' </summary>
    Private Sub COM_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                UNLOAD_PROC()
                ' Cancel stays True so the form remains open when UNLOAD_PROC returns without
                ' ending, for example after the save dialog is cancelled.
                eventArgs.Cancel = True
                Exit Sub
            Case Else
        End Select
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Removes the WAIT.TXT and FILPP.TXT marker files. Resume Next skips any deletion error, so
    ''' the second delete still runs.
    ''' </summary>
    Private Sub COM_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        On Error GoTo ErrorHandler

        FileDelete(PUT_DIR + "\" + "WAIT.TXT")
        FileDelete(PUT_DIR + "\" + "FILPP.TXT")

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

#Region "初期処理"
    ''' <summary>
    ''' Steps run in order: control and string setup, charset, switch values, full-screen layout,
    ''' directory creation, CUT_VR loading, counter resets and default tool clicks. Last comes the
    ''' command-line branch, which can recompile, unzip, hand off to PCB_M.exe or enter edit mode.
    ''' </summary>
    Private Sub CLIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo CLIP_Load_Error

        Call ToolBar_Initialize()
        Call ToolItem_Initialize()
        Call LineShape_Initialize()
        Call LABEL_Initialize()
        'mousedown初期化
        Call LList_Initialize()
        Call HANDL_Initialize()
        Call CUT_Initialize()

        Call Control_Initialize()
        StrBias = 100              '初期値
        Call COM_InitString()

        Call SetCharset(Me)

        ' SE_SW 1 disables both the CAD and Gaber input menus and sets OP_SW to 9. Any other value
        ' is normalised to 0, with OP_SW set to 15.
        If SE_SW = 1 Then
            SE_SW = 1
            OP_SW = 9
            _Menu_CADIn.Enabled = False
            _Menu_GaberIn.Enabled = False
            Text = ResourcesGetString(5239) 'イメージクリップ
            TTL0 = ResourcesGetString(5239) 'イメージクリップ
        Else
            SE_SW = 0
            OP_SW = 15
            If OP_SW = 0 Then
                MsgBox(ResourcesGetString(4374), vbOKOnly + vbExclamation, ResourcesGetString(3613)) 'セキュリティ設定有りません
                End
            End If
            TTL0 = ResourcesGetString(5239) 'イメージクリップ
        End If
        Dim CUT_VR_PATH As String
        Dim CMD_START As Single, i As Integer
        Dim WID As Integer, HEI As Integer, y_Renamed As String
        Dim TIME_OUT_CNT As Single
        Dim dRec As String
        Dim TextStream As System.IO.StreamReader
        Dim CUT_Array() As String

        '画面サイズ
        HEI = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        WID = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        P_TWIP = WID
        ' The form is moved three screen heights down before it is resized to the primary screen
        ' bounds, so the resize happens below the visible area. It is moved back to 0,0 a few
        ' lines later.
        Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 3
        y_Renamed = Height
        TIME_OUT_CNT = Width
        CMD_START = Left
        i = Top
        Top = i
        Left = CMD_START
        Height = HEI
        Width = WID

        _StatusBar.Height = 34
        _pic_Capture.CreateGraphics().Dispose()

        Top = 0
        Left = 0
        BAI = 1
        B_FILE_NAME = ""


        ' The drawing area is the full form width and the height minus the status bar. KESI_SIZE
        ' is 2% of the width, so a width of 1920 gives Int(38.4) = 38.
        MADO_W = Width
        MADO_H = Height - _StatusBar.Height
        KESI_SIZE = Int(MADO_W * 0.02)

        ' Centres the MSG_B box on the primary screen.
        MSG_B.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - MSG_B.Height) / 2
        MSG_B.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - MSG_B.Width) / 2
        _StatusBar.Top = Height - _StatusBar.Height
        _StatusBar.Left = 0
        _StatusBar.Width = Width

        ' PICT_TABLE(1) is centred horizontally, 50 units above the status bar. PICT_TABLE(2) is
        ' placed 50 units from the right edge at the same Top as PICT_TABLE(0).
        PICT_TABLE(1).Left = (WID - PICT_TABLE(1).Width) / 2
        PICT_TABLE(1).Top = _StatusBar.Top - PICT_TABLE(1).Height - 50

        PICT_TABLE(2).Left = (WID - PICT_TABLE(2).Width - 50)
        PICT_TABLE(2).Top = PICT_TABLE(0).Top

        LINE_HABA = 1

        BK_MODE = -1
        Dim CUT_NO_NAME As String
        '----------------------------------------------------------------
        PCB_DIR = PUB_PATH + "PCB"
        '----------------------------------------------------------------
        CreateDirectory(TEMP_DIR)
        ' The working folders are created before anything below reads or writes them. CUT_DIR in
        ' particular must exist for the CUTV.TXT path.
        CreateDirectory(MAIL_DIR)
        CreateDirectory(POST_DIR)
        CreateDirectory(INITV_DIR)
        CreateDirectory(PCB_DIR)
        CreateDirectory(SYS_DIR) '既存のマクロディレクトリ作成
        CreateDirectory(CUT_DIR)
        CUT_VR_PATH = (CUT_DIR + "\" + "CUTV.TXT")
        ' CUT_VR starts with slots 0 to 2 and slot 0's flg at 0, which is the state kept when
        ' CUTV.TXT does not exist.
        ReDim CUT_VR(2)
        CUT_VR(0).flg = 0
        i = 0
        GREEN_NO = 0
        RED_NO = 0
        CUT_MG_INIT()

        '緑色の記録があれば
        If GetFileExists(CUT_VR_PATH) = True Then

            ' Each line is read as "flg,PASS,width,height". The first line's flg, plus 2, is
            ' passed with True to ReDim_UTILITY.DoReDim before the following lines are stored, so
            ' a first flg of 5 gives 7. A parse error here goes to CLIP_Load_Error, whose checks
            ' on Erl do not match, so the rest of the load is skipped.
            TextStream = New System.IO.StreamReader(CUT_VR_PATH)
            Do While TextStream.Peek <> -1
                dRec = TextStream.ReadLine
                CUT_Array = dRec.Split(","c)
                CUT_VR(i).flg = CUT_Array(0)
                CUT_VR(i).PASS = CUT_Array(1)
                CUT_VR(i).width = CShort(CUT_Array(2))
                CUT_VR(i).height = CShort(CUT_Array(3))
                If i = 0 Then
                    ReDim_UTILITY.DoReDim(True, CUT_VR, CUT_VR(0).flg + 2)
                End If

                i = i + 1

            Loop
            TextStream.Close()
            TextStream = Nothing

        End If
        '--------------------------------------------------------
49:
        ' Label 49 is the point where Resume 49 in the error handler continues loading.
        GAMEN_NO = 0
        GAMEN_NO_MAX = 0
        LB_DISP_MAX = 0
        IM_NO = 1
        WAIT_SW = 0
        COMP_SW = 0

        UPDATE_sw = 0

        END_SW = 0

        TOOLB_MouseDown(6, 0, 1, 1, 12)

        TOOLB_MouseDown(1, 0, 1, 1, 400)

        ' An argument longer than three characters is treated as a file path. A path ending in
        ' "exe" (any case) is copied to TEMP_DIR as CAD_MAIL.exe and recompiled. Any other file is
        ' copied to PUT_DIR as SSS.ZIP and unzipped.
        If Len(Command()) > 3 Then
            Visible = True
            ' The form is shown and pending messages are processed before the copy starts.
            System.Windows.Forms.Application.DoEvents()

            B_FILE_NAME = Command()

            If LCase(Strings.Right(B_FILE_NAME, 3)) = "exe" Then
                CUT_NO_NAME = TEMP_DIR + "CAD_MAIL.exe"
            Else
                CUT_NO_NAME = PUT_DIR + "\" + "SSS.ZIP"
            End If
60:
            ' Under label 60, Kill raises an error when the target does not exist yet. The handler
            ' resumes at the next statement for Erl 60, so FileCopy still runs.
            Kill(CUT_NO_NAME)
            FileCopy(B_FILE_NAME, CUT_NO_NAME)

            If LCase(Strings.Right(B_FILE_NAME, 3)) = "exe" Then
                ReComp()    'ﾘｺﾝﾊﾟｲﾙ
                Exit Sub
            End If
            UN_ZIP_PRC()    'unzip
        Else


            ' The argument "1" goes straight to the unzip menu action and returns, skipping the
            ' rest of the load, including hiding _Menu_ZipMail.
            If Command() = "1" Then
                _Menu_UnZip_Click(_Menu_UnZip, New System.EventArgs())
                Exit Sub
            End If

            ' PostCheck writes its result into OP_SW. On -1, a warning is shown if both input
            ' menus are disabled; otherwise PCB_M.exe is started from EXE_DIR and this process
            ' ends.
            PostCheck(OP_SW)
            If OP_SW = -1 Then

                If _Menu_CADIn.Enabled = False And _Menu_GaberIn.Enabled = False Then
                    MsgBox(ResourcesGetString(4374), vbOKOnly + vbExclamation, ResourcesGetString(3594))   'セキュリティ設定有りません
                Else
                    XXX = Shell(EXE_DIR + "\" + "PCB_M.exe", vbNormalFocus)
                    Visible = False
                    End
                End If
            End If

69:
            ' Under label 69, WAIT.TXT is recreated containing "WAIT". An error at this point also
            ' resumes at the next statement.
            FileDelete(PUT_DIR + "\" + "WAIT.TXT")
            ReportWriter(PUT_DIR + "\" + "WAIT.TXT", "WAIT")

            '編集モードに移行
            OUT_LOOK_SW = 0
            OUT_LK_PASS = ""
        End If

79:
        _Menu_ZipMail.Visible = False

        '-------------------------------------------------------------------
80:
        Exit Sub
' Erl returns the most recent numbered label before the failure. For 60 and 69 execution continues
' at the next statement, and for 79 it jumps to label 80, which exits. For any other value the
' handler ends the Sub.
CLIP_Load_Error:
        If Erl = 60 Or Erl = 69 Then
            Resume Next
        End If
        If Erl() = 41 Then
            Resume 49
        End If

        If Erl = 79 Then
            Resume 80
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Loads the localized captions for the form, status panels, menus, tool tips and buttons from
    ''' resource ids. All ten LABEL_DATA entries receive the same text.
    ''' </summary>
    Private Sub COM_InitString()
        Text = ResourcesGetString(5239)      'イメージクリップ
        MSG.Text = ResourcesGetString(1430) 'しばらくお待ちください。
        _lbl_StringEdit.Text = ResourcesGetString(2750) '文字入力
        PICT_LABEL(2).Text = ResourcesGetString(463) 'イメージファイル
        PICT_LABEL(1).Text = ResourcesGetString(5692) '次のサブルーチン
        PICT_LABEL(0).Text = ResourcesGetString(2051) '終了しますか。
        _ssl_Mode.Text = ResourcesGetString(485) 'ﾓｰﾄﾞ
        _ssl_Page.Text = ResourcesGetString(563) 'PAGE
        _ssl_Name.Text = " "
        _ssl_Help.Text = ResourcesGetString(460)
        Dim I As Integer
        For I = 0 To 9
            LABEL_DATA(I).Label = ResourcesGetString(4586)
        Next I

        _StripMenu_File.Text = ResourcesGetString(239)
        _Menu_Initialize.Text = ResourcesGetString(5248) '初期化
        _Menu_Load.Text = ResourcesGetString(5923) 'SYSへ
        _Menu_Load1.Text = ResourcesGetString(5230) '１
        _Menu_Load2.Text = ResourcesGetString(5231) '２
        _Menu_Load3.Text = ResourcesGetString(5232) '３
        _Menu_Load4.Text = ResourcesGetString(5233) '４
        _Menu_Load5.Text = ResourcesGetString(5234) '５
        _Menu_Load6.Text = ResourcesGetString(5235) '６
        _Menu_Load7.Text = ResourcesGetString(5236) '７
        _Menu_Load8.Text = ResourcesGetString(5237) '８
        _Menu_Save.Text = ResourcesGetString(3047) '上書き保存
        _Menu_UnZip.Text = ResourcesGetString(4011) '解凍
        _Menu_ZipTo.Text = ResourcesGetString(5728) '圧縮
        _Menu_ZipFile.Text = ResourcesGetString(737) '圧縮ファイル
        _Menu_ZipMail.Text = ResourcesGetString(6864) '圧縮メール
        _Menu_MailSetting.Text = ResourcesGetString(1539) 'メール設定
        _Menu_Print.Text = ResourcesGetString(1532)
        _Menu_Exit.Text = ResourcesGetString(5479) '終了

        _StripMenu_Mode.Text = ResourcesGetString(266)
        _Menu_EditMode.Text = ResourcesGetString(5641) '編集モード
        _Menu_InputMode.Text = ResourcesGetString(5249) '入稿モード
        _Menu_WaitTask.Text = ResourcesGetString(2029) '事務局に待機
        _Menu_CADIn.Text = ResourcesGetString(6740)
        _Menu_GaberIn.Text = ResourcesGetString(1786)

        _StripMenu_Display.Text = ResourcesGetString(299)
        _Menu_WinTool.Text = ResourcesGetString(2058) 'ﾂｰﾙボックス
        _Menu_WinColor.Text = ResourcesGetString(1763) 'カラーボックス
        _Menu_WinBar.Text = ResourcesGetString(2055) 'ステータスバー
        _Menu_Zoom.Text = ResourcesGetString(4690) 'ズーム
        _Menu_Zoom100.Text = ResourcesGetString(6645) 'ｘ１００％
        _Menu_Zoom200.Text = ResourcesGetString(6659) 'ｘ２００％
        _Menu_Zoom300.Text = ResourcesGetString(6667) 'ｘ３００％
        _Menu_Zoom400.Text = ResourcesGetString(6673) 'ｘ４００％
        _Menu_Zoom500.Text = ResourcesGetString(6679) 'ｘ５００％
        _Menu_Zoom050.Text = ResourcesGetString(6630) 'ｘ０．５０％
        _Menu_Zoom025.Text = ResourcesGetString(6629) 'ｘ０．２５％
        _Menu_Moniter1.Text = ResourcesGetString(5230) '１
        _Menu_Moniter2.Text = ResourcesGetString(5231) '２
        _Menu_Moniter3.Text = ResourcesGetString(5232) '３
        _Menu_Moniter4.Text = ResourcesGetString(5233) '４
        _Menu_Moniter5.Text = ResourcesGetString(5234) '５
        _Menu_Moniter6.Text = ResourcesGetString(5235) '６
        _Menu_Moniter7.Text = ResourcesGetString(5236) '７
        _Menu_Moniter8.Text = ResourcesGetString(5237) '８

        _StripMenu_Setting.Text = ResourcesGetString(303)
        _Menu_LabelCol.Text = ResourcesGetString(2755) 'ラベル文字色
        _Menu_Nega.Text = ResourcesGetString(6485) 'ネガ

        _StripMenu_Utility.Text = ResourcesGetString(247)

        _StripMenu_Help.Text = ResourcesGetString(242)
        _Menu_Help.Text = ResourcesGetString(4782) 'プログラム ヘルプ
        _Menu_Version.Text = ResourcesGetString(2239) 'バージョン情報

        ToolStripButton1.ToolTipText = ResourcesGetString(7436) '文字の入力
        印刷ToolStripButton.ToolTipText = ResourcesGetString(1532) '印刷

        _btn_StringSet.Text = ResourcesGetString(5866) '文字入力
        _btn_StringCancel.Text = ResourcesGetString(3848) 'Cancel
    End Sub

    ''' <summary>
    ''' The timer is switched off on entry and only state 0 switches it back on. As a result, states
    ''' 1 and 2 each run once per start of the timer.
    ''' </summary>
    Private Sub _timer_zip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _timer_zip.Tick
        Dim PID As Integer, RET As Single
        Dim I As Integer, F_CNT As Integer, F_CNT1 As Integer
        Dim CUT_NO_NAME As String
        _timer_zip.Enabled = False


        Select Case _timer_zip.Tag

            ' When COMP_SW is 1, state 0 waits for SSS.ZIP in PUT_DIR and moves to state 1 after a
            ' 200 ms pause. Otherwise it waits in POST_DIR for the resource-named marker file or
            ' for OUT.PDT before moving to state 2.
            Case 0
                If COMP_SW = 1 Then
                    If GetFileExists(PUT_DIR & "SSS.ZIP") = True Then
                        _timer_zip.Tag = 1
                        Sleep(200)
                    End If
                Else
                    If GetFileExists(POST_DIR & ResourcesGetString(1092)) = True Then
                        ' The highest-numbered .bmp from 8 down to 1 is found twice, and the state
                        ' advances only when both scans agree on a non-zero number. For example,
                        ' if file 3 is the highest both times, the state becomes 2; if no file is
                        ' found, F_CNT stays 0 and polling continues.
                        For I = 8 To 1 Step -1
                            If GetFileExists(POST_DIR & ResourcesGetString(1091) & I & ".bmp") = True Then
                                F_CNT = I
                                Exit For
                            End If
                        Next I

                        For I = 8 To 1 Step -1
                            If GetFileExists(POST_DIR & ResourcesGetString(1091) & I & ".bmp") = True Then
                                F_CNT1 = I
                                Exit For
                            End If
                        Next I


                        If F_CNT > 0 And F_CNT = F_CNT1 Then
                            _timer_zip.Tag = 2
                        End If
                    ElseIf GetFileExists(POST_DIR & "\OUT.PDT") = True Then
                        _timer_zip.Tag = 2
                    End If
                End If
                _timer_zip.Enabled = True


                '**************************************************************************
            Case 1
                ' State 1 overwrites the opened file with the new archive. When END_SW is 1, set
                ' by the save path in UNLOAD_PROC, POST_DIR and TEMP_DIR are emptied and the
                ' process ends.
                CUT_NO_NAME = PUT_DIR & "SSS.ZIP"

                FileDelete(B_FILE_NAME)
                FileCopy(CUT_NO_NAME, B_FILE_NAME)

                If END_SW = 1 Then
                    DirectoryClear(POST_DIR, "*.*")
                    DirectoryClear(TEMP_DIR, "*.*")
                    End
                End If


                ' The completion message appears only when COMP_PRC_SW is 0. The flag is then
                ' reset before operations are unlocked and Cut_Reset(0) runs.
                If COMP_PRC_SW = 0 Then
                    MsgBox(ResourcesGetString(2350), , ResourcesGetString(4024)) 'Cut_Reset2
                End If

                OPE_LOCK(True)
                COMP_PRC_SW = 0
                COMP_SW = 0

                _ssl_Name.Text = " "
                MSG_B.Visible = False

                Cut_Reset(0)
            ' State 2 moves SSS.ZIP onto B_FILE_NAME with Rename instead of copying it, refreshes
            ' the title and runs PostCheck again, this time into I.
            Case 2
                DirectoryClear(TEMP_DIR, "*.*")
                CUT_NO_NAME = PUT_DIR & "SSS.ZIP"

                FileDelete(B_FILE_NAME)
                Rename(CUT_NO_NAME, B_FILE_NAME)
                Text = TTL0 + "        " + B_FILE_NAME + ResourcesGetString(38) + Format(BAI, "0.0#")
                COMP_SW = 0

                MSG_B.Visible = False

                CUT_MG_INIT()

                PostCheck(I)

                If I = -1 Then
                    If _Menu_GaberIn.Enabled = False And _Menu_CADIn.Enabled = False Then
                        MsgBox(ResourcesGetString(4374), vbOKOnly, ResourcesGetString(3594))   'セキュリティ設定有りません
                    Else
                        ' With no command-line argument the user is asked to confirm. When an
                        ' argument is present, F_CNT is set to 6, the Yes result, without asking.
                        If Len(Command()) = 0 Then
                            F_CNT = MsgBox(ResourcesGetString(5925), vbYesNo, ResourcesGetString(3593))   'ガイバー転送をします。よろしいですか？
                        Else
                            F_CNT = 6
                        End If
                        If F_CNT = 6 Then

                            ' Ends the process held in pHandle, starts PCB_M.exe, removes WAIT.TXT
                            ' and ends this program.
                            RET = TerminateProcess(pHandle, PID)
                            XXX = Shell(EXE_DIR + "\" + "PCB_M.exe", vbNormalFocus)
                            Visible = False
                            FileDelete(PUT_DIR + "\WAIT.TXT")
                            End
                            Exit Sub
                        End If
                    End If
                    ' This is reached when the user declines or both input menus are disabled. It
                    ' clears POST_DIR, unlocks operations and returns without calling Cut_Reset.
                    RET = TerminateProcess(pHandle, PID)

                    DirectoryClear(POST_DIR, "*.*")
                    OPE_LOCK(True)
                    COMP_SW = 0
                    Cursor.Current = System.Windows.Forms.Cursors.Default

                    Exit Sub

                    '************************************************************************

                Else
                    ' When PostCheck returns anything but -1, an error is shown and HANTEN_GSW
                    ' entries 1 to GAMEN_NO_MAX are cleared before Cut_Reset(1) runs.
                    MsgBox(ResourcesGetString(4757), , ResourcesGetString(5847))  'ファイル内容に問題があります。
                    RET = TerminateProcess(pHandle, PID)

                    OPE_LOCK(True)
                    For I = 1 To GAMEN_NO_MAX
                        HANTEN_GSW(I) = 0
                    Next I
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
                _ssl_Name.Text = " "
                Cut_Reset(1)

        End Select
    End Sub

#Region "終了処理"
    ''' <summary>
    ''' A question is asked only when at least one screen exists and UPDATE_sw is 1. Yes opens a
    ''' save dialog in MAIL_DIR, then Save_Image(2) and ZIP_PRC run, and the routine returns with
    ''' END_SW 1. Cancelling the dialog resets END_SW and keeps the form open. No falls through to
    ''' cleanup and End.
    ''' </summary>
    Public Sub UNLOAD_PROC()
        On Error GoTo UNLOAD_PROC_Error
        Dim Ret_num As Short
        Dim SAVE_DOC As Common.DialogUtility.SaveFileDialogEX

        If GAMEN_NO_MAX > 0 And UPDATE_sw = 1 Then

            ' 36 is vbYesNo plus vbQuestion, and a result of 6 is vbYes.
            Ret_num = MsgBox(ResourcesGetString(5496), 36, ResourcesGetString(5497))              'イメージファイルを保存しますか？
            If Ret_num = 6 Then
                END_SW = 1
                SAVE_DOC = New Common.DialogUtility.SaveFileDialogEX
                'イメージファイルの保存
                Application.DoEvents()
                SAVE_DOC.DefaultExt = "MAIL"
                SAVE_DOC.InitialDirectory = MAIL_DIR
                SAVE_DOC.Title = ResourcesGetString(5244)                                       '名前を付けて　保存
                SAVE_DOC.Filter = ResourcesGetString(1536)
                If B_FILE_NAME = "" Then
                    SAVE_DOC.FileName = ("CAD_MAIL")
                Else
                    SAVE_DOC.FileName = (B_FILE_NAME)
                End If

155:
                If SAVE_DOC.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    B_FILE_NAME = SAVE_DOC.FileName

                    Call Save_Image(2)

                    ZIP_PRC()
                Else
                    END_SW = 0
                    Exit Sub
                End If
            End If
            ' With END_SW still 1 the routine returns without ending. Ending is left to state 1 of
            ' _timer_zip_Tick, which ends the process when END_SW is 1.
            If END_SW = 1 Then
                Exit Sub
            End If

        End If
        ' The Cut window is closed first when mini_win_ON(26) is 1.
        If mini_win_ON(26) = 1 Then My.Forms.Cut.Close()

        FileDelete(PUT_DIR + "\" + "FILPP.TXT")

        DirectoryClear(POST_DIR, "*.*")
        DirectoryClear(TEMP_DIR, "*.*")
        FileDelete(PUT_DIR + "\" + "WAIT.TXT")

        ' Pending messages are processed repeatedly before End terminates the process.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        End

' Any error resumes at the next statement, so the remaining cleanup steps still run.
UNLOAD_PROC_Error:
        Resume Next
    End Sub
#End Region

    ''' <summary>
    ''' Saves with Save_Image(1) when there are screens and unsaved changes, re-enables the load
    ''' menu, sets WAIT_SW and minimizes the form into its waiting state.
    ''' </summary>
    Private Sub _Menu_WaitTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Menu_WaitTask.Click
        If GAMEN_NO > 0 And UPDATE_sw = 1 Then
            Call Save_Image(1)
            _Menu_ZipTo.Enabled = True
        End If
        If _Menu_Load.Enabled = False Then
            _Menu_Load.Enabled = True
            _Menu_Load1.Visible = True
        End If
        lcnt = 0
        WAIT_SW = 1
        WindowState = System.Windows.Forms.FormWindowState.Minimized
    End Sub

    Private Sub _timer_cap_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _timer_cap.Tick
    End Sub

End Class
