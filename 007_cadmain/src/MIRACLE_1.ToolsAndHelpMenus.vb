' Handles clicks from two indexed menu control arrays on the main CAD form: a5 for view, tool and
' external-program commands, and a6 for help and display toggles. Each handler gets the clicked
' item's index and branches on it. Most branches set the shared MENU_code, the wx and mini_win_ON
' window flags and the drawing state, then show a child form. Several a5 branches start helper
' executables with Shell and wait for them by polling the process exit code while pumping
' messages. The GMANEN_NO counter links these branches: each helper run raises it, and launching
' the main external program resets it.
Imports DataSetLibrary.FilePackage
Imports Common.Declare_System
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class MIRACLE_1
    Inherits System.Windows.Forms.Form

    '
    'MENU_SELECT
    '

#Region " メニューコマンド "
    ''' <summary>
    ''' Dispatches on the a5 menu index; some cases match numeric literals and others match shared
    ''' constants, so two labels may never resolve to the same value or the later case would be
    ''' unreachable.
    ''' </summary>
    Public Sub a5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a5.Click
        Dim Index As Short = a5.GetIndex(eventSender)
        ' With Resume Next, a failing statement is skipped and the branch carries on, so a branch
        ' can finish with only some of its state changes applied.
        On Error Resume Next
        Dim hProcess As Integer
        Dim dwStatus As Integer
        Dim returnValue As Integer
        Dim shellId As Object
        Dim c As Short
        Dim max_page As Short

        '数値区間での分岐(それ以外の時に何かの動作をさせる場合は、Caseは必要）

        Select Case Index

            Case 9
                wx(MENU_VIEW3_2) = 1
                GLOBAL_Renamed.WindowShow(NCIN, Me)
                Return

            ' Clears the current selection and pick state, switches drawing to a one-pixel XOR pen
            ' so rubber-band graphics can be erased by redrawing, then shows HOLE_OTHR for
            ' component display.
            Case 10 'コンポーネント表示

                MENU_code = 100
                DISP_INIT()
                Call SELECT_DATA_clear(1)
                bid(0) = 0
                SEL_SP(0) = 0
                BC_PP = -1

                ' Closes HOLE_OTHR when it is already open, so the WindowShow call below opens it
                ' after the selection state has been reset.
                If mini_win_ON(MENU_CONDC) = ShowStatus.Show Then  'MINI WINDOW OPEN ?
                    HOLE_OTHR.Close()
                End If

                MENU_code = 100

                DISP_SEL_INIT()
                wx(MENU_VIEW3_2) = 0
                SEL_ORG_SW = 0      '選択原点選択モード
                DRAG_FF_SW = 0      '選択再表示ドラッグ
                work_dw.P1Graphics.DrawMode = Common.Vb6DrawMode.vbXorPen
                work_dw.P1Graphics.DrawWidth = 1
                work_dw.P1.Cursor = WCursor
                '----------------------------------
                GLOBAL_Renamed.WindowShow(HOLE_OTHR, Me)
                MSG_DISP(66)
                MENU_NAME_DISP()

            Case MENU_SEPA2
                MENU_code = 101
                GLOBAL_Renamed.WindowShow(formDRC, Me)

            Case 12
                MENU_code = 199
                MENU_NAME_DISP()
                PTN_SubCmd = 109
                GLOBAL_Renamed.WindowShow(frmPTN_ETC, Me)

            Case MENU_NETSR '層表示
                If PayViewer = 0 Then Exit Sub
                WindowShow(P_LAY)
                ' Centres the layer window vertically on the primary screen by converting pixels
                ' to twips and back; the horizontal position is left unchanged.
                P_LAY.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(P_LAY.Height)) / 2)

            Case 15
                If mini_win_ON(MENU_VIEW3_2) = ShowStatus.Show Then
                    AP_TBL.Close()
                End If
                wx(MENU_CONDC) = 28
                AP_TBL.Show()
                ' When STC_TBL is open, AP_TBL is placed flush to its right edge at the same top.
                ' Otherwise AP_TBL is centred vertically and set one third across horizontally,
                ' e.g. screen 1920 px wide and window 600 px gives left (1920-600)/3 = 440 px.
                If mini_win_ON(8) = ShowStatus.Show Then
                    AP_TBL.Top = STC_TBL.Top
                    AP_TBL.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(STC_TBL.Left) + VB6.PixelsToTwipsX(STC_TBL.Width))
                Else
                    AP_TBL.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(AP_TBL.Height)) / 2)
                    AP_TBL.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(AP_TBL.Width)) / 3)
                End If
                AP_TBL.FM_cmd(2).Visible = True
                AP_TBL.FM_cmd(3).Visible = True
                AP_TBL.Text = Common.UpgradeUtility.ResourcesGetString(1516)

            Case 16
                ' If STC_TBL is already open in mode 79 there is nothing to do; if it is open in
                ' another mode it is closed and shown again with mode 79.
                If mini_win_ON(8) = ShowStatus.Show And wx(MENU_VGDSP) = 79 Then
                    Exit Sub
                End If
                If mini_win_ON(8) = ShowStatus.Show Then
                    STC_TBL.Close()
                End If
                wx(MENU_VGDSP) = 79

                WindowShow(STC_TBL)
                wx(MENU_CONDC) = 28
                STC_TBL.Top = VB6.TwipsToPixelsY(4065)
                STC_TBL.Activate()

            Case MENU_PARTL

                If PayViewer = 0 Then Exit Sub


                WindowShow(frmDisLay, Me)

            Case 22
                If PayViewer = 0 Then Exit Sub

                ' Resets the view to the full extent held in MX1..MY2, with SYS_PARA(1) set to the
                ' extent width and the zoom factor set back to 1.
                X_MIN = MX1
                Y_MIN = MY1
                X_MAX = MX2
                Y_MAX = MY2

                SYS_PARA(1) = X_MAX - X_MIN
                SCR_MAX_MIN_SET()

                bai_txt.Text = " 1"
                BAI = 1
                ' Looks through TF_IX slots 1 to 255 for any slot with flg 1. Finding one, e.g.
                ' slot 3, pushes the new extent to the active board once, and the loop then stops;
                ' when no slot is flagged the board extent is not updated.
                For max_page = 1 To 255
                    With TF_IX(max_page)
                        If .flg = 1 Then
                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)
                            Exit For
                        End If
                    End With
                Next max_page
                mini.Close()
                ' Pumps pending messages after closing the mini window so it is gone from the
                ' screen before the full re-pick and redraw.
                System.Windows.Forms.Application.DoEvents()
                PickAll()
                MapAll()

            Case 23  'ブラックホワイト反転表示
                ' Flips the negative flag with Xor 1, then sets the menu check mark from GetNega
                ' so the mark matches the actual state.
                SetNega(GetNega() Xor 1, 0)
                If GetNega() Then
                    a5(Index).Checked = True
                Else
                    a5(Index).Checked = False
                End If


            Case 24 'デフォルトカーソル変更
                ' Toggles the default cursor: DMPoint 0 gives the arrow and a checked item, and 1
                ' gives the cross and an unchecked item. The value is stored in
                ' Config.View().MPoint so the choice is kept in the configuration.
                DMPoint = DMPoint Xor 1
                If DMPoint = 0 Then
                    curtype = 0
                    a5(Index).Checked = True
                    WCursor = Cursors.Arrow
                    work_dw.P1.Cursor = Cursors.Arrow
                Else
                    curtype = 1
                    a5(Index).Checked = False
                    WCursor = Cursors.Cross
                    work_dw.P1.Cursor = Cursors.Cross
                End If

                With Config.View()
                    .MPoint = DMPoint
                End With

            Case 25
                WindowShow(frmOptions, Me)
            Case 28
                ' Blocks the command when both TF_IX slots 270 and 271 are empty ranges, meaning
                ' SP is not below EP; e.g. SP 5 and EP 5 in both slots shows the message and
                ' exits.
                If TF_IX(270).SP >= TF_IX(270).EP And TF_IX(271).SP >= TF_IX(271).EP Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(8425), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                MENU_code = 115
                GLOBAL_Renamed.WindowShow(BuhinH_IN)

            Case MENU_SEPA4
                c = 0
                ' Moves the cross cursor and runs DoEvents while mouse_move_lock_sw is 1, so
                ' mouse-move handling triggered by those messages can see the lock.
                Call Miracle1_Module.CROSS_CUR_MOVE(-1, 0, 0)
                mouse_move_lock_sw = 1
                My.Application.DoEvents()
                mouse_move_lock_sw = 0

                ' Starts S_CLIP.exe minimized without focus, passing /G followed by c; this branch
                ' passes /G0 and the analysis-monitor branch passes /G1.
                shellId = Shell(Common.PathUtility.EXE_DIR & "\S_CLIP.exe" & " /G" & CStr(c), AppWinStyle.MinimizedNoFocus)

                hProcess = OpenProcess(&H1F0FFF, 1, shellId)
                ' Busy-waits for the helper: GetExitCodeProcess keeps returning the still-active
                ' code &H103 until the process exits, and DoEvents keeps this form painting
                ' meanwhile.
                Do
                    dwStatus = GetExitCodeProcess(hProcess, returnValue)
                    System.Windows.Forms.Application.DoEvents()
                Loop Until returnValue <> &H103
                dwStatus = CloseHandle(hProcess)

                '----------------------------------------------------------------------------
                '製作終了の判定無し *73.5に付き追加
                If GMANEN_NO < 8 Then
                    GMANEN_NO = GMANEN_NO + 1
                End If
                If GMANEN_NO >= 8 Then
                    a5(MENU_SEPA4).Visible = False
                Else
                    a5(MENU_SEPA4).Visible = True
                End If

            Case 40
                Call UNLOAD_MINI_FORM(1)

                MENU_code = 116
                SEL_ORG_SW = 0

                MENU_NAME_DISP()
                MSG_DISP(999)
                WindowShow(CUT, Me)
                CUT.Top = VB6.TwipsToPixelsY(100 * p_twip)
                work_dw.P1.Cursor = Common.UpgradeUtility.ResourcesGetCursor("Cursor0.cur")
                If work_dw.P1.Cursor = Cursors.Default And DMPoint = 1 Then
                    work_dw.P1.Cursor = WCursor
                End If

            Case 60 '解析モニタ
                c = 1
                Call Miracle1_Module.CROSS_CUR_MOVE(-1, 0, 0)
                mouse_move_lock_sw = 1
                My.Application.DoEvents()
                mouse_move_lock_sw = 0

                shellId = Shell(Common.PathUtility.EXE_DIR & "\S_CLIP.exe" & " /G" & CStr(c), AppWinStyle.MinimizedNoFocus)

                hProcess = OpenProcess(&H1F0FFF, 1, shellId)
                Do
                    dwStatus = GetExitCodeProcess(hProcess, returnValue)
                    System.Windows.Forms.Application.DoEvents()
                Loop Until returnValue <> &H103
                dwStatus = CloseHandle(hProcess)

                '製作終了の判定無し *73.5に付き追加
                If GMANEN_NO < 8 Then
                    GMANEN_NO = GMANEN_NO + 1
                End If
                If GMANEN_NO >= 8 Then
                    a5(MENU_SEPA4).Visible = False
                Else
                    a5(MENU_SEPA4).Visible = True
                End If

                ' From here on, the sequence matches the Case 50 branch: prepare the hand-off
                ' folder, launch CLIP.exe and wait for it.
                If mini_win_ON(MENU_PCSW) = ShowStatus.Show Then CUT.Close()

                ' Recreates FILPP.TXT holding a single fixed line and empties POST_DIR before
                ' COPY_CLP_to_POST fills it, so the launched program only sees files from this
                ' run.
                Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "FILPP.TXT")

                FileOpen(1, Common.PathUtility.PUT_DIR & "FILPP.TXT", OpenMode.Output)
                PrintLine(1, "SAKA-SAMA")
                FileClose(1)
                Common.FileUtility.DirectoryClear(Common.PathUtility.POST_DIR, "*.*")

                COPY_CLP_to_POST()
                GMANEN_NO = 0
                a5(MENU_SEPA4).Visible = True

                Dim CMD_LINE As String

                ' Builds the CLIP.exe arguments: " 1" when Imagein is set; otherwise " " plus any
                ' pending CmdLine, e.g. "abc" becomes " abc", and CmdLine is then cleared so it is
                ' passed only once.
                If Imagein = True Then
                    CMD_LINE = " 1"
                ElseIf CmdLine = "" Then
                    CMD_LINE = ""
                Else : CMD_LINE = " " & CmdLine : CmdLine = ""
                End If
                shellId = Shell(Common.PathUtility.EXE_DIR & "\CLIP.exe" & CMD_LINE, AppWinStyle.NormalFocus)

                ' Waits 1.5 s (1000 * 1.5 ms), saves the form's top in twips and moves the form
                ' far off-screen while CLIP.exe runs; the saved top is restored once the process
                ' exits.
                Sleep(1000 * 1.5)
                Dim Win_top As Single
                Win_top = VB6.PixelsToTwipsY(Me.Top)
                Me.Top = VB6.TwipsToPixelsY(-20000)

                hProcess = OpenProcess(&H1F0FFF, 1, shellId)

                Do
                    dwStatus = GetExitCodeProcess(hProcess, returnValue)
                    System.Windows.Forms.Application.DoEvents()
                Loop Until returnValue <> &H103

                dwStatus = CloseHandle(hProcess)
                Me.Top = VB6.TwipsToPixelsY(Win_top)

            ' Does the same launch sequence as Case 60 but without first running S_CLIP.exe.
            Case 50
                c = 0
                If mini_win_ON(MENU_PCSW) = ShowStatus.Show Then CUT.Close()
                Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "FILPP.TXT")
                FileOpen(1, Common.PathUtility.PUT_DIR & "FILPP.TXT", OpenMode.Output)
                PrintLine(1, "SAKA-SAMA")
                FileClose(1)
                Common.FileUtility.DirectoryClear(Common.PathUtility.POST_DIR, "*.*")

                COPY_CLP_to_POST()
                GMANEN_NO = 0
                a5(MENU_SEPA4).Visible = True

                Dim CMD_LINE As String

                If Imagein = True Then
                    CMD_LINE = " 1"
                ElseIf CmdLine = "" Then
                    CMD_LINE = ""
                Else : CMD_LINE = " " & CmdLine : CmdLine = ""
                End If

                shellId = Shell(Common.PathUtility.EXE_DIR & "\CLIP.exe" & CMD_LINE, AppWinStyle.NormalFocus)


                Sleep(1000 * 1.5)
                Dim Win_top As Single
                Win_top = VB6.PixelsToTwipsY(Me.Top)
                Me.Top = VB6.TwipsToPixelsY(-20000)

                hProcess = OpenProcess(&H1F0FFF, 1, shellId)

                Do
                    dwStatus = GetExitCodeProcess(hProcess, returnValue)
                    System.Windows.Forms.Application.DoEvents()
                Loop Until returnValue <> &H103

                dwStatus = CloseHandle(hProcess)
                Me.Top = VB6.TwipsToPixelsY(Win_top)

            ' Before starting the simulation, checks three conditions in order: TF_IX ranges 270
            ' and 271 are not both empty, NETS(0).X is not zero, and PL_TBL(0).PNo 3 is not
            ' combined with PL_TBL(2).P_ZOK 3. Any failing check shows its message and exits.
            Case 70 'シミュレーション
                If PayViewSim = 0 Then Exit Sub
                If TF_IX(270).SP >= TF_IX(270).EP And TF_IX(271).SP >= TF_IX(271).EP Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(8425), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                With NETS(0)

                    If .X = 0.0# Then
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(7272), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                        Exit Sub
                    End If

                End With
                With PL_TBL(0)
                    If .PNo = 3 And PL_TBL(2).P_ZOK = 3 Then
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(8549), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                        Exit Sub
                    End If
                End With
                SIMYU_Click()
            Case 71
                ' Uses the same simulation licence flag and empty-range check as Case 70, but
                ' opens BuhinH_IN directly.
                If PayViewSim = 0 Then Exit Sub
                If TF_IX(270).SP >= TF_IX(270).EP And TF_IX(271).SP >= TF_IX(271).EP Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(8425), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If

                GLOBAL_Renamed.WindowShow(BuhinH_IN, Me)

        End Select


    End Sub
    ''' <summary>
    ''' Dispatches on the a6 menu index using a chain of If blocks rather than Select. Some indexes
    ''' exit early; the others fall through, so one index can run several blocks.
    ''' </summary>
    Public Sub a6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a6.Click
        Dim Index As Short = a6.GetIndex(eventSender)
        ' Any runtime error jumps to the label at the end, which restores the work area cursor to
        ' WCursor.
        On Error GoTo CURS_SEL_loop
        Dim k As Short
        Dim k1 As Short
        '数値区間での分岐(それ以外の時に何かの動作をさせる場合は、Caseは必要）
        If Index = MENU_PARTL Then
            Dim URL As String
            Dim API As Integer
            Dim Handle2 As System.IntPtr
            URL = "http://www.product-site.example"


            '引数指定方法１
            Handle2 = Handle
            ' Opens the product web page with the shell's default handler. There is no Exit Sub,
            ' so this index continues into the checks below.
            API = ShellExecute(Handle2.ToInt32, "open", URL, Nothing, Nothing, SW_SHOWNORMAL)

        End If
        If Index = 2 Then
            ' Fills the DEB parameter array with the polygon centre, the view extent, the dot size
            ' and fixed values, sets m to -1, and draws with the colour from QBColor.
            DEB.p(0) = POL_XC
            DEB.p(1) = POL_YC
            DEB.p(2) = MX1
            DEB.p(3) = MY1
            DEB.p(4) = MX2
            DEB.p(5) = MY2
            DEB.p(6) = DOT1_SIZE
            DEB.p(7) = 13
            DEB.p(8) = 14
            DEB.p(9) = 1
            DEB.m = -1
            DispPck(QBColor(MENU_NETSR))
            Exit Sub
        End If
        If Index = 3 Then Exit Sub

        If Index = 4 Then

            GLOBAL_Renamed.CDISP_BLOCK(0, 0.0F, 0.0#, 0.0#, 0)  'テクスト表示ブロック
            DataSetLibrary.DataSet.Instance().CppFacade.CppPickInitialize()
            MapAll()
            Exit Sub
        End If
        ' For every index that reaches this line, MENU_code is set to the index plus 120, e.g.
        ' index 1 gives 121.
        MENU_code = Index + 120

        If Index = 0 Then
            Dim API As Integer
            Dim File As String
            Dim Fileorg As String
            Dim Handle2 As System.IntPtr
            ' Picks the manual from the licence model number; a set bit 64 in PayViewer overrides
            ' that choice, and the path is built under EXE_DIR's PDF folder.
            If LicenseKey.MODELNO = MENU_PARTF Or LicenseKey.MODELNO = MENU_NAMEF Then
                File = ("PCBデザインマニュアル.pdf")
            Else
                File = ("PELRANO_Viewer操作説明書.pdf")
            End If

            ' CADLUSのみ常に実装説明書を起動可能とする
            If (PayViewer And 64) Then
                File = ("CADLUS実装マニュアル.pdf")
            End If


            File = (Common.PathUtility.EXE_DIR & "PDF\" & File)
            Fileorg = File
            Handle2 = Handle
            ' ShellExecute returns 32 or less on failure, so the "Read" verb is tried first and
            ' "open" is used as a fallback.
            API = ShellExecute(Handle2.ToInt32, "Read", File, Nothing, Nothing, SW_SHOWNORMAL)

            If API <= 32 Then
                File = Fileorg
                Handle2 = Handle
                API = ShellExecute(Handle2.ToInt32, "open", File, Nothing, Nothing, SW_SHOWNORMAL)

                If API <= 32 Then
                End If
            End If
            Exit Sub
        End If

        If Index = 1 Then WindowShow(frmAbout)

        If Index = MENU_SEPA4 Or Index = 40 Then
            ' Toggles the clicked item, then passes both check states as 0/1 flags to DISP_MODE,
            ' so each click applies the combined setting of the two items.
            a6(Index).Checked = Not a6(Index).Checked
            If a6(MENU_SEPA4).Checked = True Then
                k1 = 1
            Else : k1 = 0
            End If
            If a6(40).Checked = True Then
                k = 1
            Else : k = 0
            End If
            Common.Declare_Nclstd.DISP_MODE(k1, k)

        End If
        If Index = MENU_SEPA2 Then
            With Config.View()
                ' Flips the view Update flag between 0 and 1 in the shared configuration.
                .Update = .Update Xor 1
            End With
        End If
        Exit Sub
CURS_SEL_loop:
        work_dw.P1.Cursor = WCursor
    End Sub
#End Region

End Class
