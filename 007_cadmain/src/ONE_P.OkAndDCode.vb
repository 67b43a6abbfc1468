' Drives the board-name dialog. OK checks the name typed in zh(10), closes any board that is open,
' creates or reopens the board file, loads its tables and sets up the main window. Cancel puts
' back the saved board name. MENU_code picks the path: 0 and 208 seed a new board from the
' TEMP.PCB master tables, and 1 reopens the board held in B_FLE and adds it to the recent list.
' The handler shares B_FILE_NAME, B_FILE_NAME_SV and the OK_Running guard. The D-code combo
' handlers read the code number from the selected item's text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.Declare_Nclstd
Imports Common.Declare_System
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Friend Class ONE_P
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Re-entry guard for the OK handler. It is set on entry and cleared at the early-exit labels
    ''' and when an error hits the block after label 5.
    ''' </summary>
    Dim OK_Running As Boolean
    ''' <summary>
    ''' The final viewport, D-code and save steps of the OK handler run only while this is 0.
    ''' </summary>
    Dim SV_MENU_CODE As Short
    Public WithEvents DCD As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Index 0 is the OK button and Index 1 is Cancel.
    ''' </summary>
    Private Sub CMD_OK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_OK_0.Click, _CMD_OK_1.Click
        Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_OK)
        Dim IX As Short, J As Short, OK_node As String
        Dim B_FLE As String
        Dim BadChar As Short
        Dim m As Short
        Dim SIG_INF As SigInf_MODULE.SigInf
        Dim SOU_KAI As Short
        Dim ix1 As Integer

        OK_node = ""
        On Error GoTo ERR_TRAP
        ' DoEvents can let a second click in while the first is still running, so that click is
        ' dropped.
        If OK_Running = True Then Exit Sub

        OK_Running = True
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents() 'ADD 2009/11/09 高速化対策
        If Index = 0 Then
            If VB.Trim(zh(10).Text) = "" Then
                Call MsgBox(ResourcesGetString(4175), 0 + 0 + 0 + 0, ResourcesGetString(4183))
                GoTo COL_UP_EXIT_END
            End If
            ' The name is upper-cased so the reserved-name check catches "dummy" in any letter
            ' case.
            B_FLE = StrConv(VB.Trim(zh(10).Text), vbUpperCase)
            If B_FLE = "DUMMY" Then
                Call MsgBox(ResourcesGetString(4177), 0 + 0 + 0 + 0, ResourcesGetString(4183))
                GoTo COL_UP_EXIT_END
            End If
            BadChar = 0
            ' Stops at the first character that cannot be part of a file name; OK_node keeps it
            ' for the message.
            For IX = 1 To VB.Len(B_FLE)
                OK_node = VB.Mid(B_FLE, IX, 1)
                If OK_node = "*" Or OK_node = "." Or OK_node = "/" Or OK_node = ":" Or OK_node = ";" Or OK_node = "\" Then
                    BadChar = 1
                    Exit For
                End If
            Next
            '
            If MENU_code = 0 And BadChar = 1 Then
                ' Bad characters only block the name when MENU_code is 0; other modes pass the
                ' name through unchanged.
                Call MsgBox(OK_node & " " & ResourcesGetString(7252), 0 + 0 + 0 + 0, ResourcesGetString(4183))
                GoTo COL_UP_EXIT_END
            End If
            If B_FILE_NAME_SV <> "" Then
                If MENU_code < 2 Then
                    ' If the open board cannot be closed, the dialog closes and nothing is
                    ' loaded. The close empties the board name; the chosen one is kept in B_FLE.
                    B_FLE = B_FILE_NAME
                    If PCB_CLOSE(0) = False Then
                        Me.Close()
                        GoTo ERR_EXIT
                    End If
                End If
            End If
            ' Mode 208 tears down the current session before the board is built.
            If MENU_code = 208 Then
                Call UNLOAD_MINI_FORM(1)
                MENU_code = 208 ' UNLOAD_MINI_FORM resets it; the steps below test it
                '20061130
                If BRD_Mrr <> 0 Then
                    ' Mirrors the even columns (2, 4, 6) of all 8 grid rows about BRD_CTR as new =
                    ' 2*BRD_CTR - old. With BRD_CTR 100, a value of 30 becomes 170. Both grids are
                    ' then saved under the active file's name.
                    For ix1 = 1 To 8
                        For J = 2 To 6
                            If J Mod 2 = 0 Then
                                iGRD(ix1, J) = BRD_CTR + (BRD_CTR - iGRD(ix1, J))
                                HGRD(ix1, J) = BRD_CTR + (BRD_CTR - HGRD(ix1, J))
                            End If
                        Next
                    Next
                    Call DataSet.ActiveBoardFile().GridValues.SaveiGrid(DataSet.ActiveFile().Name)
                    Call DataSet.ActiveBoardFile().GridValues.SaveHGrid(DataSet.ActiveFile().Name)
                End If
                ' If the board cannot be closed, nothing further runs and the guard is released.
                If PCB_CLOSE(0) = False Then GoTo COL_UP_EXIT '2003/10/14 
                '-----2010/01/08 添付ファイル消えるバグ
                Call CF_TASK_END() '2008/02/01 BAR_EXIT での処理 
                My.Forms.work_dw.SSCBtm.Visible = False '2008/02/01
                '----
                Call NEW_DATA_INIT()
                Call PCKMAP_INI()
                Call ReportWriter(PUT_DIR & "FILP.TXT", "INIT,0")
                ACT_SOU_NO = 0
                Call LAY_COL_NAME_SET(0) '2004/06/30 
                work_dw.P1Graphics.Cls()
                Part_Update_BD = 0 '2004/07/07
                ' Cleared so the board path is rebuilt from zh(10) further down.
                B_FILE_NAME = ""


            End If

            OK_node = F_PASS + VB.Trim(zh(10).Text) + ".CDT"
        Else
            '
            B_FILE_NAME = B_FILE_NAME_SV
            B_FILE_NAME_SV = ""
            MENU_code = 1
            Me.Close()
            GoTo ERR_EXIT
        End If
5:
        ' Label 5 numbers this block for Erl, so an error here reports 5, which the trap turns
        ' into a message and an exit. Seeding runs only while BUHIN_GET_SW is 0, and setting it to
        ' 1 also makes READ_BUHIN run below.
        If MENU_code = 0 Or MENU_code = 208 Then '2003/10/14
            If BUHIN_GET_SW = 0 Then
                Call SetInitialFile(CShort(VB.Val(zh(11).Text)))
                BUHIN_GET_SW = 1
                BH_READ_TYP = 1
                With DataSet.ActiveBoardFile().Signal
                    ' The signal table is sized from NETS(0).X. Entry 0 is copied from SigTbl(0)
                    ' with col set to 0 and sid set to 7.
                    Call .ReDimDatas(False, CInt(NETS(0).X))
                    SIG_INF = SigTbl(0)
                    SIG_INF.col = 0
                    SIG_INF.sid = 7
                    DataSet.ActiveBoardFile().Signal.SetAt(0, SIG_INF)
                End With
            End If
        End If
10:
        ' Label 10 ends the block that Erl reports as 5; errors after this point go to Resume
        ' Next.
        My.Forms.MIRACLE_1.Text = "PELRANO Review " & VB.Trim(zh(10).Text) & ".PCB" & ResourcesGetString(162) & PD_NAME

        ' The path is PCB_DIR\name\name.PCB, or the board chosen to open. It is only built when no
        ' name was restored.
        If VB.Len(B_FILE_NAME) = 0 Then
            B_FILE_NAME = If(MENU_code = 1, B_FLE, PCB_DIR & VB.Trim(zh(10).Text) & "\" & VB.Trim(zh(10).Text) & ".PCB")
            '2004.08.26
            If MENU_code = 0 And (PayViewer And &H40) = 64 And GetFileExists(B_FILE_NAME) Then
                Call DeleteDirectory(PCB_DIR & VB.Trim(zh(10).Text)) 'OK
            End If
            Call DataSet.Instance().FileManager.Add(New FilePackage.BoardFile(B_FILE_NAME), 0, 0)
            ' The new board starts from an empty layer index (layer 1 keeps records 0-99).
            Call DataSet.ActiveBoardFile().ResetTfix()
            BoardKind = 1 ' 90/08/13
        End If
        '*** PCNAME READ
        If MENU_code = 1 Or BUHIN_GET_SW = 1 Then
            Call READ_BUHIN(BH_READ_TYP)
        End If

        ' zh(12) gives the board width, and X_MAX is measured from the current X_MIN.
        SYS_PARA(1) = CSng(VB.Val(zh(12).Text))
        X_MAX = X_MIN + SYS_PARA(1)

        ' Header record: m(1) is the name and m(2..7) come from zh(14..19), each padded with 40
        ' spaces. s(1..3) hold the numbers in zh(11..13).
        With PCB_ID
            .m(1) = VB.Trim(zh(10).Text) & Space(40)
            For J = 2 To 7
                .m(J) = VB.Trim(zh(12 + J).Text) & Space(40)
            Next
            For J = 1 To 3
                .s(J) = CSng(VB.Val(zh(10 + J).Text))
            Next
            .dt(0) = DateString
        End With


        ' Mode 34 also gets the data folder but not the master tables.
        If MENU_code = 0 Or MENU_code = 34 Or MENU_code = 208 Then
            '90/09/01
            Call CreateDirectory(F_PASS & VB.Trim(zh(10).Text))
        End If
        ' A new board starts from the master tables that SetInitialFile put in TEMP.*.
        If MENU_code = 0 Or MENU_code = 208 Then
            With DataSet.ActiveBoardFile()
                OK_node = PathUtility.TEMP_DIR & "TEMP.PCB"
                Call .Apt.Load(OK_node) : Call .Stack.Load(OK_node)
                Call .PLayer.Load(OK_node) : Call .Pcnv.Load(OK_node)
            End With
        End If
        Call SYS_PARA_SET(0)
        ' Hidden before the load so the main window takes over; the dialog is closed after
        ' PCB_LOAD_OKOK.
        Me.Visible = False
        If MENU_code = 1 Then
            Call WriteRecentFiles(B_FILE_NAME)
            Call GetRecentFiles()
        End If
        For IX = 270 To 273
            Call DataSet.ActiveBoardFile().TFDT_SOU_set(IX) '90/12/19
        Next
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        Call DATACV_VER(B_FILE_NAME) '2006.02.16
        Call PCB_LOAD(B_FILE_NAME, True, 0, 0) '2003/10/14
        ' The newly loaded board's tab is the last one, so it is selected whenever more than one
        ' tab is open.
        If My.Forms.MIRACLE_1.OpenFileTab.TabCount > 1 Then
            My.Forms.MIRACLE_1.OpenFileTab.SelectTab(CInt(My.Forms.MIRACLE_1.OpenFileTab.TabCount - 1))
        End If
        Blink_Lay = False
        '
        If BUHIN_GET_SW = 1 Then
            ' Marks the tables as changed when the master tables were seeded by this click.
            TFDT_UPDATE_SW(0) = 1
        End If
        '
        Call ZOKUSEI_INT()
        My.Forms.MIRACLE_1.Enabled = True
        Call PCB_LOAD_OKOK()
        '
        Me.Close()
        B_FILE_NAME_SV = ""


        '------------------------------------------------------------

        License.PROTECT_K_SW = KeyCheck(&H40S)
        ' When key bit &H40 is present, the layer list view replaces the normal layer panel.
        If License.PROTECT_K_SW <> 0 Then

            ' m is PL_TBL(0).PNo - 1. Up to 2 selects a fixed .VSW name. Above 2, m is rounded up
            ' to even and written into the name in full-width digits: PNo 6 gives m 5, which
            ' becomes 6.
            m = BoadFileModule.PL_TBL(0).PNo - 1
            If m <= 2 Then
                B_FLE = (ResourcesGetString(7452) & ResourcesGetString(2879) & ResourcesGetString(7455) & ".VSW")
            Else
                m = m + m Mod 2
                B_FLE = (ResourcesGetString(7452) & StrConv(CStr(m), vbWide) & ResourcesGetString(4464) & ResourcesGetString(7455) & ".VSW")
            End If
            ' The .VSW file is read only when no view layers are loaded yet. The list is then
            ' refilled with entries 1 through LayOn(0).
            If FileLyoutModule.Vlay(0).LayOn(0) = 0 Then
                Call GetVswFile(SYS_DIR & B_FLE)
                My.Forms.MIRACLE_1.lstViewLay.Items.Clear()
                For m = 1 To FileLyoutModule.Vlay(0).LayOn(0)
                    My.Forms.MIRACLE_1.lstViewLay.Items.Add((Vlay(m).Pname))
                Next
            End If
            My.Forms.MIRACLE_1._lay_list.Checked = True '2005.04.20
            My.Forms.MIRACLE_1._lay_normal.Checked = False
            My.Forms.MIRACLE_1._lay_lay.Checked = False
            Junction = 1
            My.Forms.MIRACLE_1.yoko.Visible = True
            My.Forms.MIRACLE_1.ViewLayerPanel.Visible = False
            My.Forms.MIRACLE_1.Resizing(True)


            ' Each entry up to SOU_NO_MAX gets SetKASI with 0, and its display flag is set to 1.
            For m = 1 To FileLyoutModule.SOU_NO_MAX
                SOU_KAI = FileLyoutModule.SOU_NO_TOU(m)
                Call DataSet.ActiveBoardFile().Tfix.SetKASI(SOU_KAI, 0)
                SOU_DISP_NO(m) = 1
            Next
            Call DataSet.Instance().CppFacade.CppClearLayerMode()
            TFDT_UPDATE_SW(0) = 0
            My.Forms.MIRACLE_1.BH_T.Checked = True '2006/02/15 
            My.Forms.MIRACLE_1.a1(40).Enabled = True '2006/02/15 
        Else
            My.Forms.MIRACLE_1.Resizing(True)
        End If
        Call REDRAW_WIN()
        '------------------------------------------------------------
        If SV_MENU_CODE = 0 Then '2005/01/28
            Call PCB_LOAD_OKOK()
            '------２００７．　４．１８　IF文追加
            '-----2006.02.16
            License.PROTECT_K_SW = KeyCheck(&H3000S)
            If License.PROTECT_K_SW <> 0 Then
                ' After the save, the .LDL and .LLL files that share the board's base name are
                ' deleted.
                Call PCB_SAVE(1, B_FILE_NAME)
                OK_node = ChangeExtention(B_FILE_NAME, "LDL")
                Call FileDelete(OK_node)
                OK_node = ChangeExtention(B_FILE_NAME, "LLL")
                Call FileDelete(OK_node)
                TFDT_UPDATE_SW(0) = 0
            End If
            Call DISP_KARI_G(1)
            ' The origin is -15 on both axes, and the Y span follows the window's aspect ratio. A
            ' width of 100 in an 800x600 window gives X from -15 to 100 and Y_MAX = -15 + 0.75*115
            ' = 71.25.
            X_MAX = SYS_PARA(1)
            X_MIN = -15
            Y_MIN = -15
            Y_MAX = Y_MIN + w_height / w_width * (X_MAX - X_MIN)
            ' SetMINMAX is applied once, at the first TF_IX entry with a non-zero flg; if no entry
            ' has one, it is skipped.
            For m = 1 To 255
                With TF_IX(m)
                    If .flg <> 0 Then
                        Call DataSet.ActiveBaseFile().Tfix.SetMINMAX(CSng(X_MIN), CSng(Y_MIN), CSng(X_MAX), CSng(Y_MAX))
                        Exit For
                    End If
                End With
            Next
            ' Y_MAX is passed as the top edge so that y grows upward on screen.
            work_dw.P1Graphics.Scale(CSng(X_MIN), CSng(Y_MAX), CSng(X_MAX), CSng(Y_MIN), Vb6Enum_MODULE.Vb6ScaleMode.vbUser) ''2003/10/14 M90.4.26
            Call SCR_MAX_MIN_SET()
            Call CROSS_CUR_MOVE(-1, 0.0!, 0.0!)
            My.Forms.work_dw.CloseZooms()
            My.Forms.AP_TBL.Close()     '2005.02.02
            ' D_code defaults to the first table entry when the table is not empty.
            If DC_TBL_MAX() > 0 Then D_code = DC_TBL(1).cd
            Call D_CODE_set() '2005/12/02
            ''2003/10/14
            Call PickAll()
            Call MapAll()

            MENU_code = 999
            Call MENU_NAME_DISP()
            Call MSG_DISP(999)
            BAI = 0.5!
            Call ZOOM_out_prc()
            Call SetTitle(B_FILE_NAME)
            My.Forms.MIRACLE_1.DISP_ON_Click()
            My.Forms.MIRACLE_1.vs1.Value = 1 '2006/02/28
            PCB_Flg = 1 '2006/02/28
            BoardType = 0
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            GlobalMemoryStatus(lpBuffer0)
            '-----
            If (PayViewer And &H40) <> 0 Then
                Call PCB_SAVE(1, B_FILE_NAME)
                '2007/12/19 
                If My.Forms.MIRACLE_1.BH_T.Checked = False Then My.Forms.MIRACLE_1.BH_T.Checked = True
                If My.Forms.MIRACLE_1.BH_B.Checked = False Then My.Forms.MIRACLE_1.BH_B.Checked = True
                ReDim PcolTbl(0)
            Else
                My.Forms.MIRACLE_1.BH_T.Checked = False
                My.Forms.MIRACLE_1.BH_B.Checked = False
            End If
        End If
        Exit Sub
' Both exit labels release the re-entry guard so OK can be clicked again.
COL_UP_EXIT_END:
        OK_Running = False
        Exit Sub
COL_UP_EXIT:
        OK_Running = False
        Exit Sub
ERR_TRAP:
        ' Erl gives the last numeric label passed, so 5 means the failure came from the
        ' master-table seeding block.
        If Erl() = 5 Then
            Call MsgBox(ResourcesGetString(3009), 0 + 0 + 0 + 0 + 0, ResourcesGetString(3023))
            OK_Running = False
            Exit Sub
        End If
        ' Any other error skips the failing statement and carries on.
        Resume Next
ERR_EXIT:
    End Sub

    Private Sub CMD_OK_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _CMD_OK_0.KeyDown, _CMD_OK_1.KeyDown
        Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_OK)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 moves the Shift, Control and Alt bits (&H10000, &H20000, &H40000) down
        ' to 1, 2 and 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub DCD_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DCD.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub DCD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DCD.KeyPress
        ' Every typed character is replaced by Chr(0) and marked handled, so the box changes only
        ' by selection.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub DCD_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DCD.SelectedIndexChanged
        Dim ix As Short

        ' An item is a letter, then the code number, then a comma. In "D12,0.2" the comma is at
        ' position 4, so Mid(text, 2, 2) gives 12. Without a comma, the text is reset to the
        ' resource prompt.
        ix = InStr(2, DCD.Text, ",")
        If ix = 0 Then
            DCD.Text = ResourcesGetString(490)
            Exit Sub
        End If
        SELDCD = CShort(VB.Val(Mid(DCD.Text, 2, ix - 2)))
        ' The go button shows only when the source and target codes are both set and differ.
        If SELDCD > 0 And FROMDCD > 0 And SELDCD <> FROMDCD Then
            CMD_GO.Visible = True
            Exit Sub
        End If
        CMD_GO.Visible = False
    End Sub

    Private Sub F_DC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F_DC.SelectedIndexChanged
        Dim ix As Short
        ix = InStr(2, F_DC.Text, ",")
        If ix = 0 Then
            F_DC.Text = ResourcesGetString(490)
            Exit Sub
        End If
        ' Uses the same parsing as the DCD list; the result becomes the current D_code.
        D_code = CShort(VB.Val(Mid(F_DC.Text, 2, ix - 2)))
        Call DCODE_HABA_SET()
    End Sub

    ''' <summary>
    ''' Keys pressed on the form go through the same key_in_proc routing as the buttons and the
    ''' combo box.
    ''' </summary>
    Private Sub ONE_P_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call key_in_proc(KeyCode, Shift)
    End Sub
End Class
