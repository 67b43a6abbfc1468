' Sets up and tears down a small dialog whose layout, title and list contents depend on the global
' MENU_code. For codes 0, 1, 2 and 208 it fills the board identity fields, either with defaults
' for a new board or from the PID data loaded for B_FILE_NAME, then sizes and centres itself over
' MIRACLE_1. Every one of those codes except 0 then presses OK itself and disposes the form,
' unless the message-box branch leaves first. Other codes place the form off-screen and fill the
' D-code, stack or source combos that the selection handlers parse. Load saves D_code and, in
' save-as mode, B_FILE_NAME; the close handler restores both and resets shared menu state to 999.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage

Partial Friend Class ONE_P
    Inherits System.Windows.Forms.Form
    Public ToolTip1 As ToolTip
    ''' <summary>
    ''' Set to 1 whenever Timer1 is given an interval (code 37 and the default case).
    ''' </summary>
    Dim BL_SW As Short '//ON-OFF
    ''' <summary>
    ''' Inside ONE_P_Load a local of the same name hides this field, so the load writes it as Me.Ls;
    ''' it is cleared with Cs for code 37.
    ''' </summary>
    Dim Ls As String
    Dim Cs As String
    Dim DCODE As Short
    ''' <summary>
    ''' Board name without folder or extension, split from B_FILE_NAME and shown in zh(10) when the
    ''' fresh-fields path runs with a name set.
    ''' </summary>
    Dim F_NM As String

    ''' <summary>
    ''' Holds D_code from load time; the close handler writes it back, so D_code after close equals
    ''' its value at load whatever changed it meanwhile.
    ''' </summary>
    Dim SAVE_DCODE As Short '//'  99.11.30

    ''' <summary>
    ''' Reset to 0 whenever a new board is started (codes 0 and 208).
    ''' </summary>
    Private Gai_Table_Set As Integer

    Public WithEvents STAC As System.Windows.Forms.ComboBox
    Public WithEvents _zh_10 As System.Windows.Forms.TextBox
    Public WithEvents BUHIN_GET As System.Windows.Forms.Button
    Public WithEvents DAYS As System.Windows.Forms.Label
    Public WithEvents Z_TYP As System.Windows.Forms.ComboBox

    Private Sub ONE_P_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' PR_ERR_ picks a resume point from Erl, so the numeric statement labels inside this
        ' method are part of the control flow and must stay where they are.
        On Error GoTo PR_ERR_

        InitializeButtons()
        ONE_P_InitString()

        Dim Fn As String
        Dim I_Renamed, L_Renamed As Single
        Dim J_Renamed As Short
        Dim Ls As String

        Call Common_Module.SetCharset(Me)
        SAVE_DCODE = D_code
        SV_MENU_CODE = MENU_code
        If MENU_code = 0 Then
            LBL(14).Text = ResourcesGetString(5896)
        Else
            LBL(14).Text = ResourcesGetString(8712)
        End If
        ' Menu 0 enables zh(10) to zh(19); other codes lock 10 to 13, code 1 unlocks 14 to 19, and
        ' any other code leaves 14 to 19 as they were.
        If MENU_code = 0 Then
            For I_Renamed = 10 To 19
                zh(I_Renamed).Enabled = True
            Next I_Renamed
        Else
            For I_Renamed = 10 To 13
                zh(I_Renamed).Enabled = False
            Next I_Renamed
            If MENU_code = 1 Then
                For I_Renamed = 14 To 19
                    zh(I_Renamed).Enabled = True
                Next I_Renamed
            End If
        End If
        If MENU_code < 3 Or MENU_code = 208 Then 'Then SAVE As !!
            ' Save-as works on the work-copy name; the real name waits in B_FILE_NAME_SV and is
            ' put back on close unless OK_Running is set.
            If MENU_code = 1 Then
                B_FILE_NAME_SV = B_FILE_NAME
                B_FILE_NAME = B_FILE_NAME_WK
            End If
            BUHIN_GET_SW = 0
            If MENU_code = 0 Or MENU_code = 208 Then
                '***** PARTS DIGITAR PAD 使用時 '  8.19.3

                If TEST_PAD_FLG Then
                    ' Grows the panel by Part_IN's height plus a 5-pixel gap and parks Part_IN
                    ' just below the first OK button.
                    P_ID.Height = P_ID.Height + Part_IN.Height + 5
                    Part_IN.Left = 7
                    Part_IN.Top = CMD_OK(0).Top + CMD_OK(0).Height + 5

                    ' PART_IN.SYS, when non-empty, is read for a path; if the file is empty or
                    ' that path does not exist, PART_IN_NAME stays empty and Opt2(1) is selected.
                    Fn = SYS_DIR & "PART_IN.SYS"
                    PART_IN_NAME = ""
                    L_Renamed = 0
2:                  L_Renamed = GetFileSize(Fn, -1)
                    If L_Renamed > 0 Then
                        PART_IN_NAME = ReportOneReader(Fn)
                        If Not GetFileExists(PART_IN_NAME) Then
                            PART_IN_NAME = ""
                        End If
                    End If
                    If PART_IN_NAME = "" Then
                        Opt2(1).Checked = True
                        Opt2(0).Text = ""
                        ToolTip1.SetToolTip(Opt2(0), "")
                    Else
                        Opt2(0).Checked = True
                        Opt2(0).Text = GetFileName(PART_IN_NAME)
                        ToolTip1.SetToolTip(Opt2(0), PART_IN_NAME)
                    End If

                End If
                ' A new board starts with no file name, so codes 0 and 208 always take the
                ' fresh-fields path below; only codes 1 and 2 with a name jump to loading the
                ' existing board.
                B_FILE_NAME = ""
                Gai_Table_Set = 0
            End If 'If MENU_code = 0 then
            If Len(B_FILE_NAME) <> 0 Then GoTo SAME_BUTTON_63
            Me.Text = ResourcesGetString(4869)
        Else
            GoTo SAME_BUTTON_63a '3
        End If 'IF menu_code <3 or menu_code=208
' Fresh-fields entry; also reached from the loading path when the PID file has zero length or
' FileLen raises an error.
T_UNMATCH_0:

9:      DAYS.Text = DateString
        zh(10).ReadOnly = False
        zh(10).BackColor = System.Drawing.Color.White
        ' B_FILE_NAME is only non-empty here when coming back from the loading path, where F_NM
        ' was already split out.
        If Len(B_FILE_NAME) > 0 Then
            zh(10).Text = F_NM
        Else
            zh(10).Text = "   " '  99.11.1
        End If
        ' Forces SYS_PARA(1) to 250 for a new board, or whenever the stored value is below 15.
        If MENU_code = 0 Or SYS_PARA(1) < 15 Then
            SYS_PARA(1) = 250
        End If
        zh(12).Text = " 300" '  97.11.5

        ' PNo holds the layer count plus one, so an empty layer table has 1.
        If PL_TBL(0).PNo <= 1 Then
            If MENU_code = 208 Then '  99.7.22
                zh(10).Text = NBD_Name
                zh(11).Text = NBD_PNo
                Me.ActiveControl = _zh_10
            Else
                zh(11).Text = "  2"
            End If
        Else
            ' e.g. PNo 5 shows "  4".
            zh(11).Text = "  " & PL_TBL(0).PNo - 1
        End If

        ' Bit 64 of PayViewer overrides the layer count with 2.
        If ((PayViewer And 64) <> 0) Then
            zh(11).Text = "  2"
        End If

        ' A blank board name leaves nothing for BUHIN_GET to work with, so it is disabled.
        If Trim(zh(10).Text) = "" Then
            BUHIN_GET.Enabled = False
        End If

        If F_PASS = "" Then F_PASS = PCB_DIR
        GoTo END_SET_179
SAME_BUTTON_63:

        With Me
            .Text = ResourcesGetString(4157)
        End With

        I_Renamed = Len(B_FILE_NAME)
        ' The scan starts 4 characters from the end so the extension is skipped. For
        ' "C:\PCB\BOARD1.PCB" (length 17) the last "\" is at 7, giving F_PASS "C:\PCB\" and F_NM =
        ' Mid(name, 8, 17-7-4) = "BOARD1"; "/" counts as "\". With neither, the loop ends with
        ' L_Renamed = 0, F_PASS becomes "" and F_NM is the name minus 4 characters.
        For L_Renamed = I_Renamed - 4 To 1 Step -1
            If Mid(B_FILE_NAME, L_Renamed, 1) Like "[\/]" Then Exit For
        Next L_Renamed
        F_PASS = Mid(B_FILE_NAME, 1, L_Renamed)
        F_NM = Mid(B_FILE_NAME, L_Renamed + 1, I_Renamed - L_Renamed - 4)
        ' A zero-length PID file or a FileLen error falls back to the fresh fields, and an error
        ' inside Pid.Load skips straight to sizing the form.
        Fn = MOJI.BoardFilePath(B_FILE_NAME, "PID")

10:     If FileLen(Fn) = 0 Then GoTo T_UNMATCH_0

19:     CType(ActiveBoardFile(), BaseFile).Pid.Load(Fn)

        ' Recomputes the name for zh(10) by scanning from the very end, then drops the last 4
        ' characters: "C:\PCB\BOARD1.PCB" gives "BOARD1.PCB" and then "BOARD1".
        For I_Renamed = Len(B_FILE_NAME) To 1 Step -1
            If Mid(B_FILE_NAME, I_Renamed, 1) Like "[\/]" Then Exit For
        Next I_Renamed
        Fn = Mid(B_FILE_NAME, I_Renamed + 1, Len(B_FILE_NAME) - I_Renamed)
        Fn = Mid(Fn, 1, Len(Fn) - 4)
        zh(10).Text = Fn
        ' PCB_ID.m(2..7) go to zh(14..19); the inner loop drops trailing NUL characters, and an
        ' all-NUL entry leaves J_Renamed at 0 and the field empty.
        For I_Renamed = 2 To 7
            Ls = PCB_ID.m(I_Renamed)
            For J_Renamed = Len(Ls) To 1 Step -1
                If Asc(Mid(Ls, J_Renamed, 1)) <> 0 Then Exit For
            Next J_Renamed
            zh(12 + I_Renamed).Text = Trim(Mid(Ls, 1, J_Renamed))
        Next I_Renamed

        ' PCB_ID.s(1..3) fill zh(11..13), each after two spaces.
        For I_Renamed = 1 To 3
            zh(10 + I_Renamed).Text = "  " & PCB_ID.s(I_Renamed)
        Next I_Renamed
        DAYS.Text = PCB_ID.dt(0)
        BUHIN_GET.ForeColor = System.Drawing.ColorTranslator.FromOle(12583104)
        BUHIN_GET.Text = ResourcesGetString(3025) '   97.1.13

        ' The identity fields of a loaded board are locked and recoloured so they cannot be
        ' edited.
        For I_Renamed = 10 To 13 '  '8. 5.22
            zh(I_Renamed).ReadOnly = True
            zh(I_Renamed).BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
        Next I_Renamed
        ' PD_NAME takes the text that came from PCB_ID.m(3).
        PD_NAME = zh(15).Text '  '5. 1. 5

END_SET_179:
20:     ClientSize = P_ID.Size
        P_ID.Left = 0
        ' With MIRACLE_1 at Left 100 and Width 800 and this form 300 wide, Left becomes 100 + 250
        ' = 350.
        Left = My.Forms.MIRACLE_1.Left + (My.Forms.MIRACLE_1.Width - Width) / 2
        Top = My.Forms.MIRACLE_1.Top + (My.Forms.MIRACLE_1.Height - Height) / 2
        ' When wy(24) is 1, bit 64 of PayViewer is set and the file has content, answering No
        ' presses the second OK button, clears POST_DIR and leaves before the automatic OK below.
        If wy(24) = 1 And (PayViewer And 64) = 64 Then
            If GetFileSize(B_FILE_NAME, -1) > 0 Then
                If MsgBox(ResourcesGetString(5840) & vbCr & "  [" & B_FILE_NAME & "]", MsgBoxStyle.YesNo, ResourcesGetString(5846)) = MsgBoxResult.No Then '***** 11 OK *****
                    mini_win_ON(15) = ShowStatus.Hide
                    CMD_OK_ClickEvent(Me._CMD_OK_1, New System.EventArgs())
                    DirectoryClear(POST_DIR, "*.*")
                    Exit Sub
                End If
            End If
        End If
        ' Only code 0 stays open for input; every other code reaching here presses the first OK
        ' button at once and disposes the form.
        If MENU_code <> 0 Then
            mini_win_ON(15) = ShowStatus.Show
            CMD_OK_ClickEvent(Me._CMD_OK_0, New System.EventArgs())
            Me.Dispose()
        End If
        Exit Sub
        '============================================================
SAME_BUTTON_63a: '3
        ' MENU_code is kept in J_Renamed across UNLOAD_MINI_FORM and written back, so whatever
        ' that call does to it is undone.
        J_Renamed = MENU_code
        Call UNLOAD_MINI_FORM(1)
        MENU_code = J_Renamed
        If MENU_code = 52 Then
            TEN_ZH.Visible = False
            RAND.Top = -4
            RAND.Left = 0
            RAND.Height = 125
            CMD_GO.Top = 121
            CAN_CMD.Top = 121
            Me.Height = 167
            Me.Width = 170
            Me.Text = ResourcesGetString(2783)
            STAC.Items.Clear()
            ' ST_TABL(0).SCD holds the entry count; entries 1 to count are listed after five
            ' spaces, which Val in STAC_SelectedIndexChanged skips.
            For I_Renamed = 1 To ST_TABL(0).SCD
                STAC.Items.Add("     " & VB6.Format(ST_TABL(I_Renamed).SCD, "###0"))
            Next I_Renamed
            STAC.Text = ResourcesGetString(2000)
            STAC_TO_DCODE(1, stack_cd)
        ElseIf MENU_code = 37 Or MENU_code = 38 Then '1450 !!
            L_CUT.Left = 0
            TEN_ZH.Visible = False
            Me.Width = 196
            Me.Height = 237
            CAN_CMD.Left = 113
            CAN_CMD.Top = 184
            CMD_GO.Top = 184
        Else
            Me.Width = 176
            Me.Height = 195
        End If
        ' Three screen heights down puts the form outside the visible screen, while Left aligns
        ' its right edge 3 pixels inside MIRACLE_1's right edge.
        Me.Top = Screen.PrimaryScreen.Bounds.Height * 3
        Me.Left = My.Forms.MIRACLE_1.Left + My.Forms.MIRACLE_1.Width - Me.Width - 3

        Select Case MENU_code
            Case 37
                Me.Text = ResourcesGetString(5328)
                mouse_move_lock_sw = 0
                Timer1.Interval = 500
                BL_SW = 1
                ' Me is needed here because the local Ls declared in this method hides the field.
                Me.Ls = ""
                Cs = ""
                LCUT.Visible = True

            Case 38

            Case 33, 110, 111
                CAN_CMD.Top = 117
                Me.Height = 170
                CMD_GO.Top = 117
                Select Case MENU_code
                    Case 110
                        Me.Text = ResourcesGetString(5324)
                        DCD.Top = VB6.TwipsToPixelsY(800)
                    Case 111
                        Me.Text = ResourcesGetString(5331)
                    Case 33
                        Me.Text = ResourcesGetString(6767)
                        Z_TYP.Items.Add(ResourcesGetString(721))
                        Z_TYP.Items.Add(ResourcesGetString(725))
                        Z_TYP.Items.Add(ResourcesGetString(734))
                        Z_TYP.Items.Add(ResourcesGetString(740))
                        Z_TYP.Items.Add(ResourcesGetString(747))
                        Z_TYP.Items.Add(ResourcesGetString(750))
                        Z_TYP.Items.Add(ResourcesGetString(752))
                        Z_TYP.Items.Add(ResourcesGetString(754))
                        If MENU_code = 33 Then
                            SEL_ZUKEI_TYP = "192AC346H"
                        Else
                            Z_TYP.Items.Add(ResourcesGetString(755))
                            SEL_ZUKEI_TYP = "192ACD346H"
                        End If
                        Z_TYP.Visible = True
                End Select
                RIN.Top = -4
                RIN.Left = 0
                TEN_ZH.Visible = False
                RIN.Visible = True
                DCODE = 0
                ' DC_TBL(0).cd holds the entry count; each item reads "D<code>  ,R=<R(0)>", the
                ' format SOU_SelectedIndexChanged parses for code 33.
                For I_Renamed = 1 To DC_TBL(0).cd
                    DCD.Items.Add("D" & DC_TBL(I_Renamed).cd & "  ,R=" & DC_TBL(I_Renamed).R(0))
                Next I_Renamed

                ' With SELDCD and FROMDCD both 0, CMD_GO stays hidden until
                ' SOU_SelectedIndexChanged sees both positive and different.
                If MENU_code = 33 Then ' ' 'SCALE ONLY..
                    For I_Renamed = 1 To DC_TBL(0).cd
                        SOU.Items.Add("D" & DC_TBL(I_Renamed).cd & "  ,R=" & DC_TBL(I_Renamed).R(0))
                    Next I_Renamed
                    SOU.Text = ResourcesGetString(4325)
                    SELDCD = 0
                    FROMDCD = 0
                    DCD.Text = ResourcesGetString(4335)
                    MSG111.Text = ResourcesGetString(6764)
                Else
                    SELDCD = D_code
                    ' Only sources whose SOU_DISP_NO flag is 1 are offered; TO_SOU_NO starts at
                    ' the active source and changes when an item is chosen.
                    For I_Renamed = 1 To SOU_NO_MAX
                        If SOU_DISP_NO(I_Renamed) = 1 Then
                            SOU.Items.Add(ACT_SOU_NAME(I_Renamed))
                        End If
                    Next I_Renamed
                    TO_SOU_NO = ACT_SOU_NO
                End If

            Case 40
                For I_Renamed = 1 To DC_TBL(0).cd
                    F_DC.Items.Add("D" & DC_TBL(I_Renamed).cd & "  ,R=" & DC_TBL(I_Renamed).R(0))
                Next I_Renamed
                F_DC.Visible = True
                Me.Text = ResourcesGetString(2479)
                TEN_ZH.Top = -4
                TEN_ZH.Left = 0
            Case 52
                ' Replaces the height of 167 set for code 52 earlier.
                Me.Height = 172
            Case Else
                TEN_ZH.Top = -4
                TEN_ZH.Left = 0
                Timer1.Interval = 1000
                BL_SW = 1
                If MENU_code = 32 Then
                    Me.Text = ResourcesGetString(2950)
                Else
                    Me.Text = ResourcesGetString(2479)
                End If

        End Select
END_179:

        ' Every code on this path ends here: the mini window is marked shown and focus moves to
        ' work_dw.P1.
        mini_win_ON(15) = ShowStatus.Show
        My.Forms.work_dw.P1.Focus()
        Exit Sub
PR_ERR_:
        If Erl() = 10 Then Resume T_UNMATCH_0
        If Erl() = 19 Then Resume END_SET_179

        Resume Next
    End Sub


    Private Sub ONE_P_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Per-code cleanup runs first, then the shared reset below runs for every code.
        Select Case MENU_code
            Case 32 '941001
                CROSS_CUR_MOVE(-1, 0, 0)
            Case 37, 38, 110, 111
                DISP_SEL_INIT()
                DISP_TF_DT_CALL(3, 0)
            Case 52
                If DRAG_FF_SW = 1 Then
                    My.Forms.work_dw.P1Graphics.Circle(wx(1), wy(1), wx(3), &HFFFFFF)
                End If
                DRAG_FF_SW = 0
            Case 1   '   SAVE AS
                ' Cancelling save-as puts back the name saved at load; when OK_Running is set, the
                ' name left by the OK handler is kept.
                If Not OK_Running Then
                    B_FILE_NAME = B_FILE_NAME_SV
                    B_FILE_NAME_SV = ""
                    MENU_code = 1
                End If
            Case Else
                If DRAG_FF_SW = 1 Then '970218
                    My.Forms.work_dw.P1Graphics.DrawWidth = 1

                    My.Forms.work_dw.P1Graphics.Circle(x0, y0, dx, &HFFFFFF)
                    DRAG_FF_SW = 0

                End If
                CROSS_CUR_MOVE(-1, 0, 0)
                My.Forms.work_dw.KOKO.Visible = False
        End Select

        ' Restores the D-code saved at load and clears selection and menu state, writing 999 to
        ' both MENU_code and svMenu.
        D_code = SAVE_DCODE
        DCODE_HABA_SET()
        mini_win_ON(15) = ShowStatus.Hide
        mouse_move_lock_sw = 0
        BB = 0
        SEL_SP(0) = 0
        bid(0) = 0
        MENU_code = 999
        svMenu = 999
        Call MSG_DISP(999)
        Call MENU_NAME_DISP()
        Me.Dispose()

    End Sub

    Private Sub GET0_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles GET0.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys keeps modifiers in the upper word (Shift &H10000, Control &H20000, Alt &H40000), so
        ' the division gives 1, 2 or 4 per modifier, summed; Ctrl+A (&H20041) gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = GET0.GetIndex(eventSender)
        Call key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub SOU_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SOU.SelectedIndexChanged
        Dim I_Renamed, K As Short
        If MENU_code = 33 Then
            ' For code 33 items look like "D12  ,R=5": the comma is at 6, Mid(text, 2, 4) is "12
            ' " and Val gives FROMDCD 12.
            I_Renamed = InStr(2, SOU.Text, ",")
            If I_Renamed = 0 Then
                SOU.Text = ResourcesGetString(490)
            Else
                FROMDCD = CShort(Val(Mid(SOU.Text, 2, I_Renamed - 2)))
                If SELDCD > 0 And FROMDCD > 0 Then
                    ' CMD_GO is shown only when both D-codes are positive and different; otherwise
                    ' it is hidden.
                    If SELDCD <> FROMDCD Then
                        CMD_GO.Visible = True
                        Exit Sub
                    End If
                End If
                CMD_GO.Visible = False
            End If
            Exit Sub
        End If
        ' Other codes expect "number:name"; "3:TOP" sets TO_SOU_NO to 3, text without a colon is
        ' replaced, and a leading 0 is ignored.
        I_Renamed = InStr(1, SOU.Text, ":")
        If I_Renamed = 0 Then
            SOU.Text = ResourcesGetString(488)
            Exit Sub
        End If
        K = CShort(Val(Strings.Left(SOU.Text, I_Renamed - 1)))
        If K = 0 Then Exit Sub
        TO_SOU_NO = K

    End Sub

    Private Sub SOU_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles SOU.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub SOU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SOU.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Every keystroke is discarded and marked handled, so SOU changes only by picking an item.
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub STAC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles STAC.SelectedIndexChanged
        If MENU_code = 52 Then
            ' e.g. "     12" gives 12; a result of 0 keeps the current stack_cd.
            Dim K As Short = CShort(Val(STAC.Text))
            If K = 0 Then Exit Sub
            stack_cd = K
            STAC_TO_DCODE(1, stack_cd)
        End If
    End Sub

    Private Sub STAC_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles STAC.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call key_in_proc(KeyCode, Shift)
    End Sub


End Class
