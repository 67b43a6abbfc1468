' Handles every item of a control-array file menu by its index: starting a new board, reloading,
' opening the import, mounting, DXF and print windows, saving, closing and exiting. For indexes 0,
' 1 and 150 it first offers to save pending changes on a named board. For every index but 90 it
' then records the menu code and resets the display and selection state before dispatching.
' Several branches share one sequence: empty the working PCB folder, copy the Gerber.* template
' files from the system GBR folder, load the copied Gerber.pcb, then rebuild the pid file, picks,
' maps and layer settings in that order. Runtime errors go to one handler that resumes at the next
' statement for every error number except one.
Option Strict Off
Option Explicit On

Imports Common
Imports System.IO
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form
	Public Sub a1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a1.Click
		' The index of the clicked menu item selects the branch in both Select Case blocks below.
		Dim Index As Short = a1.GetIndex(eventSender)
		
		Dim m, ok, i As Short
		
		' Any runtime error jumps to bbb. Most errors resume at the next statement, so a failing
		' copy or load does not stop the steps after it.
		On Error GoTo bbb
		
		Dim r As Single
        Dim sWork, sString, sFile As String
        Dim fifo As FileInfo
		
		If Index = 0 Or Index = 1 Or Index = 150 Then
			' The save prompt appears only when changes are pending and the open board has a name
			' other than the scratch Gerber.pcb in PCB_DIR.
			If TFDT_UPDATE_SW(0) > 0 And FileLyoutModule.B_FILE_NAME <> "" And FileLyoutModule.B_FILE_NAME <> (PCB_DIR & "Gerber.pcb") Then
				License.PROTECT_K_SW = KeyCheck(&H3000)
				m = KeyCheck(64)
				' The question is asked only when at least one of the two key checks returns
				' non-zero.
				If License.PROTECT_K_SW <> 0 Or m <> 0 Then
					
					' MsgBox returns 2 for Cancel, 6 for Yes and 7 for No. Cancel abandons the
					' whole click, Yes saves, and No continues without saving.
					r = MsgBox(ResourcesGetString(4867), MsgBoxStyle.YesNoCancel, ResourcesGetString(3065))
					If r = 2 Then Exit Sub
					If r = 6 Then
						CF_TFDT_SET(0, m)
						PCB_SAVE(0, " ")
					End If
					
				End If
			End If
			' Cleared whatever the answer, so the same changes do not trigger the prompt a second
			' time.
			TFDT_UPDATE_SW(0) = 0
		End If
		
		Select Case Index
			Case 0, 1, 150
				' Keeps the current name so that case 0 can restore it after it blanks B_FILE_NAME
				' for the dialog.
				B_FILE_NAME_SV = FileLyoutModule.B_FILE_NAME
        End Select

        ' Index 90 only opens the layer-name window, so it leaves the current menu code and
        ' selection untouched.
        If Index <> 90 Then
            MENU_code = Index
            wy(MENU_APATR) = MENU_code
            DISP_INIT()
            SELECT_DATA_clear(1)
            bid(0) = 0
            SEL_SP(0) = 0
            BB = 0
            BC_PP = -1
        End If

        Select Case Index
            Case 0
                CF_TASK_END()
                work_dw.SSCBtm.Visible = False
                CType(work_dw, HasPanelGraphics).P1Graphics.Cls()
                FileLyoutModule.B_FILE_NAME = ""
                MENU_code = 0

                work_dw.Disp.AfterDraw.ItemDelete((1))

                ' Runs modally. The remembered name is restored only if it was non-empty, and then
                ' PCB_LOAD_OKOK runs.
                ONE_P.ShowDialog()

                If B_FILE_NAME_SV <> "" Then
                    FileLyoutModule.B_FILE_NAME = B_FILE_NAME_SV
                    B_FILE_NAME_SV = ""
                End If

                Call PCB_LOAD_OKOK()
                Exit Sub
            Case 1
                ' Case 1 is ignored while flgWait is 1.
                If flgWait = 1 Then
                    Exit Sub
                End If

                Call ZIP_RE_COMP("")
                PCB_Flg = 1
                Exit Sub

            Case 2
                Exit Sub
            ' Indexes 4 and 6 do nothing beyond the common reset above.
            Case 4, 6
            Case 5
                Exit Sub 'gbr in
            Case 7
                Exit Sub 'NC IN
            Case 9
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Call MENU_NAME_DISP()
                ' Sets the view value to 8 before the print dialog. Other branches set it to 0 or
                ' 2 before their own windows.
                wx(MENU_VIEW3_2) = 8
                Call Print_Proc.ShowDialog()
                Exit Sub
            Case MENU_VIEW3_2
                ZIP_COMP()
                Exit Sub
            Case MENU_SEPA2
                Exit Sub
            Case MENU_CONDC
                Exit Sub
            Case MENU_PROP
                Exit Sub
            Case MENU_PARTN
                Exit Sub
            Case MENU_PARTL
                Exit Sub
            Case MENU_PARTF
                Exit Sub
            Case MENU_SEPA4
                If Not KeyCheck(&H1I) Then Return
                MENU_code = 162
                MENU_NAME_DISP()
                CR_INOUT = 0
                SetInitialize()
                BoardType = 1
                WindowShow(frmCR, Nothing)

                PCB_Flg = 1
            Case 40
                ' Case 40 goes on only if at least one of the four key checks returns non-zero.
                If KeyCheck(&H3000I) = 0 And _
                    KeyCheck(&H4I) = 0 And _
                    KeyCheck(&H8I) = 0 And _
                    KeyCheck(&H40I) = 0 Then
                    Exit Sub
                End If

                MENU_code = 163
                Call MENU_NAME_DISP()


                wx(MENU_VIEW3_2) = 0
                ' The template is set up only when no board is open. Otherwise the window opens on
                ' the current board.
                If FileLyoutModule.B_FILE_NAME = "" Then
                    sWork = SYS_DIR & "GBR"
                    DATACV_VER((sWork & "\Gerber.pcb"))
                    sString = PCB_DIR
                    ' Clears the whole working folder. CopyTo without overwrite throws on an
                    ' existing file, so stale Gerber files would otherwise be skipped through the
                    ' error handler.
                    DirectoryClear(sString, "*.*")
                    Dim file As IO.FileInfo() = InnerFiles(sWork, "Gerber.*")
                    For Each fifo In file
                        fifo.CopyTo(sString & fifo.Name)
                    Next

                    FileLyoutModule.B_FILE_NAME = sString & "Gerber.pcb"

                    ' The load must come before GetPidFile, PickAll and MapAll, because those work
                    ' on the board just loaded.
                    PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
                    Call PCB_LOAD_OKOK()
                    sFile = ""
                    Call GetPidFile(sFile)
                    Call PickAll()
                    Call MapAll()
                    ' BoardType 2 with PCB_Flg 0 is the state every template-load branch leaves
                    ' behind.
                    BoardType = 2
                    PCB_Flg = 0
                    Call GetLayerColor()
                    Call SetAllLay()
                End If
                MENU_code = 163
                Call MENU_NAME_DISP()
                ACT_SOU_NO = 80
                WindowShow(NCIN, Me)

            Case 50 'PENCIL
                If Not KeyCheck(&H2I) Then Return
                MENU_code = 164
                Call MENU_NAME_DISP()
                DSN_IN(1)
                PCB_Flg = 1
            Case 52 'DSun
                If Not KeyCheck(&H10I) Then Return
                MENU_code = 166
                Call MENU_NAME_DISP()
                DSN_IN(2)
                PCB_Flg = 1
            Case 54 'SIMPLELESS
                If Not KeyCheck(MENU_SIMLS) Then Return
                MENU_code = 167
                Call MENU_NAME_DISP()
                DSN_IN(3)
                PCB_Flg = 1
            Case 60 'PictureIn
                ' Case 60 with a real named board open and a non-zero PayViewer saves that board
                ' and shows the Gerber window without reloading the template.
                If FileLyoutModule.B_FILE_NAME <> "" And FileLyoutModule.B_FILE_NAME <> PCB_DIR & "Gerber.pcb" And PayViewer Then
                    MENU_code = 4
                    Call MENU_NAME_DISP()
                    wx(MENU_VIEW3_2) = 2
                    Call SaveBoard()
                    PCB_Flg = 1
                    WindowShow(GBER_PRC, Me)
                    ' When mini window 8 is shown, the Gerber window is centred vertically in the
                    ' primary screen's working area.
                    If mini_win_ON(8) = ShowStatus.Show Then GBER_PRC.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - GBER_PRC.Height) / 2

                    Exit Sub
                End If
                ok = 0
                ' Scans entries 1 to 273, skipping 256 to 269, for a flagged entry with data. For
                ' example, flg 1 with SP 10 and EP 25 sets ok and triggers the confirmation.
                For i = 1 To 273
                    If i >= 256 And i <= 269 Then Continue For
                    If TF_IX(i).flg = 1 Then
                        If TF_IX(i).EP > TF_IX(i).SP Then ok = 1 : Exit For
                    End If
                Next

                If ok Then
                    If MsgBox(ResourcesGetString(8464), MsgBoxStyle.YesNo, ResourcesGetString(569)) = MsgBoxResult.No Then Exit Sub
                End If

                MENU_code = 5
                Call MENU_NAME_DISP()

                If FileLyoutModule.B_FILE_NAME <> "" Then
                    ' If PCB_CLOSE returns 0, the main form closes and nothing else runs.
                    If PCB_CLOSE(0) = 0 Then
                        Me.Close()
                        Exit Sub
                    End If
                End If

                wx(MENU_VIEW3_2) = 2
                Call SaveBoard()
                sWork = SYS_DIR & "GBR"
                DATACV_VER((sWork & "\Gerber.pcb"))
                ' PCB_DIR is reassigned here, which changes the folder that later scratch-name
                ' checks and the exit cleanup use.
                PCB_DIR = PUB_PATH & "PCB\"
                sString = PUB_PATH & "PCB\"

                DirectoryClear(sString, "Gerber.*")
                Dim file As IO.FileInfo() = InnerFiles(sWork, "Gerber.*")
                For Each fifo In file
                    CopyFile(fifo.FullName, sString & fifo.Name, False)
                Next

                FileLyoutModule.B_FILE_NAME = sString & "Gerber.pcb"

                PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
                Call PCB_LOAD_OKOK()
                sFile = ""
                Call GetPidFile(sFile)
                Call PickAll()
                Call MapAll()

                Call DISP_TF_DT_CALL(1, 0)

                BoardType = 2
                PCB_Flg = 0

                Call GetLayerColor()

                Call SetAllLay()

                MENU_code = 5
                WindowShow(GBER_PRC, Me)

                ' With a non-zero PayViewer the window stays open and receives command 1.
                ' Otherwise it receives command 0 only when DISP_MAX is set, after being centred
                ' on the screen, and is then closed.
                If PayViewer <> 0 Then
                    If mini_win_ON(8) = ShowStatus.Show Then GBER_PRC.Top = (My.Computer.Screen.Bounds.Height - GBER_PRC.Height) / 2

                    GBER_PRC.CMD_IN_Control(1, 1, False)
                Else
                    If GBER_PRC.DISP_MAX Then
                        GBER_PRC.Top = (My.Computer.Screen.Bounds.Height - GBER_PRC.Height) / 2
                        GBER_PRC.Left = (My.Computer.Screen.Bounds.Width - GBER_PRC.Width) / 2

                        Call GBER_PRC.CMD_IN_Control(0, 1, Nothing)
                    End If
                    GBER_PRC.Close()
                End If

            Case 65 '  LOADだけの操作
                ' Same early path as case 60, except that PayViewer is not checked.
                If FileLyoutModule.B_FILE_NAME <> "" And FileLyoutModule.B_FILE_NAME <> PCB_DIR & "Gerber.pcb" Then
                    MENU_code = 4
                    Call MENU_NAME_DISP()
                    wx(MENU_VIEW3_2) = 2
                    Call SaveBoard()
                    PCB_Flg = 1
                    WindowShow(GBER_PRC, Me)
                    If mini_win_ON(8) = ShowStatus.Show Then GBER_PRC.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - GBER_PRC.Height) / 2

                    Exit Sub
                End If

                MENU_code = 4
                Call MENU_NAME_DISP()
                wx(MENU_VIEW3_2) = 2
                Call SaveBoard()

                Call GetLayerColor()
                ' With PCB_Flg set, counts entries 1 to 255 whose flg is non-zero and whose range
                ' is empty (SP >= EP).
                If PCB_Flg <> 0 Then
                    i = 0
                    For m = 1 To 255
                        If TF_IX(m).flg And TF_IX(m).SP >= TF_IX(m).EP Then i = i + 1
                    Next
                    ' For example, 3 empty entries gives i = 3, so layers are rebuilt as board
                    ' type 2 and PCB_Flg is cleared. The caller's BoardType is restored
                    ' afterwards.
                    If i < 4 Then
                        m = BoardType
                        BoardType = 2
                        PCB_Flg = 0
                        Call SetAllLay()
                        BoardType = m
                    End If
                Else
                    ' With PCB_Flg clear, layers are always rebuilt under a temporary BoardType of
                    ' 2.
                    m = BoardType
                    BoardType = 2
                    Call SetAllLay()
                    BoardType = m
                End If
                WindowShow(GBER_PRC, Me)
                ' Centres vertically on the full screen bounds, converting through twips.
                If mini_win_ON(8) = ShowStatus.Show Then GBER_PRC.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(GBER_PRC.Height)) / 2)
                GBER_PRC._CMD_IN_1.Visible = True

            Case 67 ' loadじゃなく、フィルム番号から始める時は部品挿入画面に飛ぶ 11 / 26 / 2008
                ' 11 / 26 / 2008
                If (FileLyoutModule.B_FILE_NAME = "" Or GetFileName(FileLyoutModule.B_FILE_NAME) = "Gerber.pcb") And (PayViewer And 64) <> 0 Then MsgBox(ResourcesGetString(3597), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) : Exit Sub

                UNLOAD_MINI_FORM(99)

                MENU_code = 165
                Call MENU_NAME_DISP()

                wx(MENU_VIEW3_2) = 2

                If FileLyoutModule.B_FILE_NAME = "" Then
                    sWork = SYS_DIR & "GBR"
                    sString = PCB_DIR
                    ' Only Gerber.* files are removed before copying, so other files in PCB_DIR
                    ' survive.
                    DirectoryClear(sString, "Gerber.*")

                    Dim file As IO.FileInfo() = InnerFiles(sWork, "Gerber.*")
                    For Each fifo In file
                        fifo.CopyTo(sString & fifo.Name)
                    Next

                    FileLyoutModule.B_FILE_NAME = sString & "Gerber.pcb"
                    PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
                    Call PCB_LOAD_OKOK()

                    sFile = ""
                    Call GetPidFile(sFile)
                    Call PickAll()
                    Call MapAll()
                    Call DISP_TF_DT_CALL(1, 0)
                    BoardType = 2
                    PCB_Flg = 0

                Else
                    ' An open board is saved as type 2 instead of being replaced by the template.
                    BoardType = 2
                    Call SaveBoard()
                End If

                Call GetLayerColor()

                MENU_code = 165
                Call MENU_NAME_DISP()

                WindowShow(Mount_In, Nothing)
            Case 68 '  Mount_In => Mountmain
                MENU_code = 65
                Call MENU_NAME_DISP()

                WindowShow(Mountmain, Nothing)

            Case 70 'DXF import 画面
                If FileLyoutModule.B_FILE_NAME = "" Then
                    sWork = SYS_DIR & "GBR"
                    DATACV_VER((sWork & "\Gerber.pcb"))
                    sString = PCB_DIR

                    DirectoryClear(sString, "Gerber.*")
                    Dim file As IO.FileInfo() = InnerFiles(sWork, "Gerber.*")
                    For Each fifo In file
                        fifo.CopyTo(sString & fifo.Name)
                    Next

                    FileLyoutModule.B_FILE_NAME = sString & "Gerber.pcb"
                    PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
                    Call PCB_LOAD_OKOK()
                    sFile = ""
                    Call GetPidFile(sFile)
                    Call PickAll()
                    Call MapAll()
                    Call DISP_TF_DT_CALL(1, 0)
                    BoardType = 2
                    PCB_Flg = 0
                    Call GetLayerColor()
                    Call SetAllLay()
                End If

                MENU_code = 197
                Call MENU_NAME_DISP()

                WindowShow(frmDXF, Me)
            Case 71 'PRINT OUT 1  (INSERT)
                wx(MENU_VIEW3_2) = 2
                MENU_code = 8
                Call MENU_NAME_DISP()

                Call MSG_DISP(999)

                PRIKIND = 1

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                WindowShow(Print_Proc, Me)

            Case 79 'SSS
                Imagein = True
                ' Imagein stays True only for the duration of the forwarded click on item 50 of
                ' a5, so that handler runs in image-input mode.
                Call a5_Click(a5.Item(50), New System.EventArgs())
                Imagein = False
            Case 89 '基板を閉じる
                ' The name is cleared only when PCB_CLOSE returns non-zero.
                If PCB_CLOSE(0) Then FileLyoutModule.B_FILE_NAME = ""
                Exit Sub
            Case 90 'Layer名称
                WindowShow(frmLayerName, Nothing)
            Case 150 ' load
                Call UNLOAD_MINI_FORM(99)

                ' Repeats the selection reset when no board is open.
                If FileLyoutModule.B_FILE_NAME = "" Then
                    Call DISP_INIT() : Call SELECT_DATA_clear(1)
                    bid(0) = 0
                    SEL_SP(0) = 0 : BC_PP = -1
                End If

                Application.DoEvents()

                MENU_code = 1
                Call MENU_NAME_DISP()
                WindowShow(MOJI, Me)
                ' Places MOJI two-thirds of the way down the main form. For example, Top 0, Height
                ' 900 and MOJI height 300 give 0 + 600 * 2 / 3 = 400 pixels.
                MOJI.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Top) + (VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(MOJI.Height)) * 2 / 3)

            Case 151 ' SavePATT
                Call UNLOAD_MINI_FORM(99)
                If FileLyoutModule.B_FILE_NAME = "" Then Exit Sub
                MENU_code = 2
                Call MENU_NAME_DISP()
                If G_IN_EXEC Then
                    ' When G_IN_EXEC is set, the board name is replaced by GetPlainFileName's
                    ' result plus _BGR.PCB before saving. The title and the remembered name
                    ' therefore use the new name.
                    FileLyoutModule.B_FILE_NAME = GetPlainFileName(FileLyoutModule.B_FILE_NAME) & "_BGR.PCB"
                End If
                Call PCB_SAVE(0, " ")

                Cursor.Current = System.Windows.Forms.Cursors.Default
                Call SetTitle(FileLyoutModule.B_FILE_NAME)
                B_FILE_NAME_SV = FileLyoutModule.B_FILE_NAME

                MENU_code = 999
                Call MSG_DISP(999)

                Call MENU_NAME_DISP()
                ' Clearing the change flag stops the save prompt at the top of this handler from
                ' firing for what was just saved.
                TFDT_UPDATE_SW(0) = 0
            Case 152 'SaveNAME
                Call UNLOAD_MINI_FORM(99)
                If FileLyoutModule.B_FILE_NAME = "" Then Exit Sub
                MENU_code = 2
                Call MENU_NAME_DISP()
                ' Unlike case 151, passes mode 1 with the current name and leaves the title and
                ' the remembered name unchanged.
                Call PCB_SAVE(1, FileLyoutModule.B_FILE_NAME)
                Cursor.Current = System.Windows.Forms.Cursors.Default

                MENU_code = 999
                Call MSG_DISP(999)

                Call MENU_NAME_DISP()
                TFDT_UPDATE_SW(0) = 0
            Case 900
                ' Offers a save on exit only when changes are pending and PayViewer has bit 64 or
                ' either valid-data flag set.
                If TFDT_UPDATE_SW(0) > 0 And _
                    ((PayViewer And 64) = 64 Or _
                    (PayViewer And ViewerFormKind.Gerber_Valid) Or _
                    (PayViewer And ViewerFormKind.Drill_Valid)) Then
                    If MsgBox(ResourcesGetString(3614), vbYesNo, ResourcesGetString(3065)) = MsgBoxResult.Yes Then Call PCB_SAVE(1, FileLyoutModule.B_FILE_NAME)
                End If
                Call MENU_NAME_DISP()
                Call UNLOAD_MINI_FORM(99)
                ' Settings are saved, both working folders are emptied and the licenses are
                ' released. After that, End stops the program at once, so any exit work has to be
                ' done before it.
                DataSetLibrary.DataSet.Instance().SystemValues.Save()

                DirectoryClear(PCB_DIR, "*.*")
                DirectoryClear(POST_DIR, "*.*")
                System.Windows.Forms.Application.DoEvents()
                ReleaseLicense(SubLicense, MainLicense, Viewer_Datas.ApiPack, False)
                End
        End Select
        Exit Sub
bbb:
        ' Error 32755 ends the handler. Every other error number, including 53 and 424, resumes at
        ' the statement after the one that failed.
        If Err.Number = 32755 Then
            Exit Sub
        End If
        If Err.Number = 53 Then Resume Next
        If Err.Number = 424 Then Resume Next
        Resume Next
	End Sub
End Class
