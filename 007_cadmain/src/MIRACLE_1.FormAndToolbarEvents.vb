' Sets up and handles the main form's menus and toolbar. Model_Check and VisibleFREEMenu show,
' hide or disable entries of the a1, a2, a3, a5 and a6 menu arrays and toolbar items according to
' the license check, the PayViewer bit flags, PayViewSim and a board value, and both finish by
' calling RENUEWAL2019_MenuDell. Toolbar buttons and drop-down items do no work of their own:
' tbrButton_ButtonClick and tbrButton_ButtonMenuClick map each item's Name to a fixed array entry
' and call that array's click handler, so a button and its menu entry run the same code. The
' shared FileLyoutModule.MENU_code gates several paths: at 181 the form refuses to close and the
' toolbar accepts only the zoom and view buttons. Closing unloads mini forms, saves system values,
' may offer to save the board, clears working directories, releases the license and ends the
' process.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the startup visibility of menus and toolbar items. Settings are made in a fixed
    ''' order, and a later block overwrites an earlier one for the same item, so moving a block
    ''' changes the final state; items not touched here keep their designer state.
    ''' </summary>
    Private Sub Model_Check()
        '表示メニューのセット
        If FilePackage.FileLyoutModule.License.IsDC Then
            SurfaceChange.Visible = True
            DefColChange.Visible = True
            Capture.Visible = True
        End If

        a2(MENU_SEPA4).Checked = True
        a2(50).Checked = True
        a2(MENU_SEPA2).Visible = True

        ' PayViewer is tested as bit flags. Zero takes the Else branch below; any nonzero value
        ' shows the common entries, then each set bit adds its own items, and several bits may be
        ' set at once.
        If PayViewer <> 0 Then
            a1(0).Visible = True
            a5(MENU_NETSR).Visible = True
            a5(MENU_PARTL).Visible = True
            a5(MENU_NAMEF).Visible = True
            _a6_10.Visible = False
            a6(MENU_PARTL).Visible = False

            If (PayViewer And 1) Then a1(MENU_SEPA4).Visible = True : _tbrButton_Button1_ButtonMenu1.Visible = True
            If (PayViewer And 2) Then a1(50).Visible = True : _tbrButton_Button1_ButtonMenu3.Visible = True

            ' Bits 4 and 8 both show a1(40) together with ButtonMenu2, so either bit is enough for
            ' that entry.
            If (PayViewer And 4) Then a1(40).Visible = True : _tbrButton_Button1_ButtonMenu2.Visible = True

            If (PayViewer And 8) Then '加工データー関連
                a1(40).Visible = True : _tbrButton_Button1_ButtonMenu2.Visible = True
                _tbrButton_Button1_ButtonMenu8.Visible = True
                a1(67).Visible = True
                a1(68).Visible = True
                a1(9).Visible = True '寸法注意メニュー
            End If

            If (PayViewer And 16) Then a1(52).Visible = True : _tbrButton_Button1_ButtonMenu4.Visible = True
            If (PayViewer And MENU_SIMLS) Then a1(54).Visible = True : _tbrButton_Button1_ButtonMenu5.Visible = True

            Dim i, I1 As Integer
            ' With bit 64 set, a1(40) stays visible but disabled. The 4096/8192 block later makes
            ' it visible again but never re-enables it, so with PayViewer = 64 Or 4096 the entry
            ' shows greyed out.
            If (PayViewer And 64) Then
                ' PCB_NVIEW holds toolbar item indexes, and each listed item is hidden; the same
                ' loop is repeated in the 4096/8192 block.
                For i = 0 To PCB_NVIEW.Length - 1
                    tbrButton.Items(PCB_NVIEW(i)).Visible = False
                Next

                tbrButton.Items(1).Visible = False
                tbrButton.Items(9).Visible = False
                a2(6).Visible = False
                tbrButton.Items(MENU_GRAY).Visible = False

                PartCol.Visible = True
                PartOnOff.Visible = True

                a1(40).Enabled = False
                a1(40).Visible = True
                a1(67).Visible = True
                a1(71).Visible = False

                a5(9).Visible = False
                a5(MENU_CONDC).Visible = False
                a5(MENU_SEPA3).Visible = False
                a5(MENU_GRAY).Visible = False

                _PRI_0.Visible = False
                _a1_HoleView.Visible = False
                _a1_Setting.Visible = False
            End If

            If (PayViewer And 256) Then ''Hole Data .tfd 
                a1(MENU_HOLEV).Visible = True : _tbrButton_Button1_ButtonMenu12.Visible = True
            End If

            ' Either bit enters this block. All of a3(2) to a3(7) are hidden first, then a3(3) and
            ' a3(MENU_VIEW3_2) are shown again, so those are the only two of that range left
            ' visible.
            If (PayViewer And 4096) Or (PayViewer And 8192) Then
                For i = 0 To PCB_NVIEW.Length - 1
                    tbrButton.Items(PCB_NVIEW(i)).Visible = False
                Next

                For I1 = 2 To 7
                    a3(I1).Visible = False
                Next I1

                a3(3).Visible = True
                a3(MENU_VIEW3_2).Visible = True

                a1(40).Visible = True : _tbrButton_Button1_ButtonMenu2.Visible = True
                a1(70).Visible = True : _tbrButton_Button1_ButtonMenu9.Visible = True
                a1(9).Visible = True
                tbrButton.Items(MENU_VIEW3_2).Visible = False

                ' The 8192 block runs before the 4096 block, so when both bits are set the later
                ' one wins: with PayViewer = 12288, a1(67), a1(68) and a5(MENU_GRAY) end up
                ' visible.
                If (PayViewer And 8192) Then
                    a1(67).Visible = False
                    a1(68).Visible = False
                    Find.Visible = False
                    FindParts.Visible = False

                    a3(MENU_PARTL).Visible = False
                    a3(MENU_PARTF).Visible = False

                    ' The icon path is relative, so it is resolved against the process working
                    ' directory, and a missing file raises an exception at this point.
                    Me.Icon = New System.Drawing.Icon("BMP\icoPCBback48.ico")
                    a5(MENU_GRAY).Visible = False
                End If

                If (PayViewer And 4096) Then
                    a1(67).Visible = True : _tbrButton_Button1_ButtonMenu8.Visible = True
                    a1(68).Visible = True
                    a5(MENU_SEPA2).Visible = True
                    a5(MENU_CONDC).Visible = True
                    Me.Icon = New System.Drawing.Icon("BMP\icoPCBback48.ico")
                    a5(MENU_GRAY).Visible = True
                End If

            End If
        Else
            ' With no PayViewer bits these entries are hidden, while a1(MENU_SEPA4) is disabled
            ' rather than hidden.
            a1(0).Visible = False
            a1(65).Visible = False
            _tbrButton_Button1_ButtonMenu7.Visible = False
            a1(MENU_SEPA4).Enabled = False

            PartCol.Visible = False
            Plist.Visible = False

        End If

        ' A PayViewSim of zero hides the simulation toolbar items and the a5 entries 69 to 71; a
        ' nonzero value leaves them as designed.
        If PayViewSim = 0 Then
            tbrButton.Items(MENU_SIMYU).Visible = False
            tbrButton.Items(MENU_SIMLS).Visible = False
            a5(70).Visible = False
            a5(71).Visible = False
            _a5_69.Visible = False

        End If
        ' Called last, so any visibility it sets takes precedence over everything set above;
        ' VisibleFREEMenu ends the same way.
        RENUEWAL2019_MenuDell()
    End Sub

    ''' <summary>
    ''' Shows or hides a3(2) to a3(7) from BF_IX(0).SP(0), then repositions GRDframe. The position
    ''' is computed from the toolbar items visible at call time, so this must run again after their
    ''' visibility changes.
    ''' </summary>
    Public Sub VisibleFREEMenu()
        Dim xx, i As Single
        ' Values below 2 hide the range, a3(MENU_VIEW3_2) and toolbar item 107. Values of 2 or
        ' more show the range, but PayViewer bit 64 hides it again; that branch never re-shows
        ' a3(MENU_VIEW3_2) or item 107.
        If BoadFileModule.BF_IX(0).SP(0) < 2 Then
            For i = 2 To 7
                a3(i).Visible = False
            Next i
            a3(MENU_VIEW3_2).Visible = False
            tbrButton.Items(107).Visible = False
        Else
            For i = 2 To 7
                a3(i).Visible = True
            Next i
            If (PayViewer And 64) Then
                For i = 2 To 7
                    a3(i).Visible = False
                Next i
                a3(MENU_VIEW3_2).Visible = False
                tbrButton.Items(107).Visible = False
            End If
        End If
        ' xx totals the widths of the currently visible toolbar items and becomes GRDframe's Left.
        ' Example: visible widths 24, 24 and 50 give Left = 98.
        xx = 0
        Dim i2 As Integer
        For i2 = 0 To tbrButton.Items.Count - 1
            If tbrButton.Items(i2).Visible = True Then xx = xx + tbrButton.Items(i2).Width
        Next

        If tbrButton.Visible = True Then
            Me.GRDframe.Top = APPS_MENU_POS
            Me.GRDframe.Left = xx
        Else
            ' Without the toolbar, GRDframe is aligned to the right edge: client width 1000, frame
            ' width 200 and APPS_MENU_SIZE 20 give Left = 780.
            Me.GRDframe.Top = APPS_MENU_POS
            Me.GRDframe.Left = Me.ClientSize.Width - Me.GRDframe.Width - APPS_MENU_SIZE '20100107 change
        End If
        RENUEWAL2019_MenuDell()
    End Sub

    ''' <summary>
    ''' While MENU_code is 181 every close request is cancelled, whatever its CloseReason.
    ''' </summary>
    Private Sub MIRACLE_1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If FileLyoutModule.MENU_code = 181 Then
            eventArgs.Cancel = True
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Also handles FormClosing and repeats the 181 check. Otherwise it shuts down in order: mini
    ''' forms, saved system values, optional board save, working-directory cleanup, license release,
    ''' then End.
    ''' </summary>
    Private Sub MIRACLE_1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Any runtime error in the steps below jumps to L0, which resumes at the next step, so the
        ' steps after the failing one still run.
        On Error GoTo L0

        If FileLyoutModule.MENU_code = 181 Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' x carries 99 into UNLOAD_MINI_FORM and is reused below, set to 1 before PCB_SAVE.
        Dim x As Short = 99
        Call UNLOAD_MINI_FORM(x) 'unlode mini form

        DataSetLibrary.DataSet.Instance().SystemValues.Save()

        ' The save prompt appears only when TFDT_UPDATE_SW(0) is positive and at least one of
        ' PayViewer bits 64, 4096 or 8192 is set. Answering No skips the save, and the shutdown
        ' continues.
        If BoadFileModule.TFDT_UPDATE_SW(0) > 0 And ((PayViewer And 64) = 64 Or (PayViewer And 4096) Or (PayViewer And 8192)) Then
            If MsgBox(UpgradeUtility.ResourcesGetString(3614), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(3065)) = MsgBoxResult.Yes Then
                x = 1
                Call PCB_SAVE(x, FileLyoutModule.B_FILE_NAME)
            End If
        End If

        ' These three directories are cleared on every close that passes the 181 check, whether or
        ' not the board was saved.
        Call FileUtility.DirectoryClear(PathUtility.PCB_DIR, "*.*")
        Call FileUtility.DirectoryClear(PathUtility.POST_DIR, "*.*")
        Call FileUtility.DirectoryClear(PathUtility.CLP_DIR, "*.*")
        If PayViewSim Then

            ' Example: if GetFileNameNoExt returns board1, then board1.pad and board1.spf under
            ' PUT_DIR are deleted and every board1_*.spt there is cleared. An empty B_FILE_NAME
            ' skips this cleanup.
            If FileLyoutModule.B_FILE_NAME <> "" Then
                Dim bn, ns As String
                bn = FileUtility.GetFileNameNoExt(FileLyoutModule.B_FILE_NAME)
                ns = PathUtility.PUT_DIR & bn
                Call FileUtility.FileDelete(FileUtility.ChangeExtention(ns, "pad"))
                Call FileUtility.FileDelete(FileUtility.ChangeExtention(ns, "spf"))
                Call FileUtility.DirectoryClear(PathUtility.PUT_DIR, bn + "_*.spt")
            End If

        End If
        ' The repeated DoEvents calls let queued window messages be processed before the license
        ' is released and the process stops.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()

        ' The End statement that follows terminates the application at once, so the license
        ' release has to come before it.
        ReleaseLicense(SubLicense, MainLicense, ApiPack, False)
        End

L0:

        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Does nothing until initialization is over and FORM_LOAD_SW is nonzero. Minimizing stops
    ''' Timer4; restoring or maximizing restarts it and redraws through work_dw.RefreshPicture(0,
    ''' True). A runtime error jumps to L0 and the resize work is dropped without a message.
    ''' </summary>
    Private Sub MIRACLE_1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If IsInitializing Then Exit Sub 'LAYOUT 開始処理中を見ています。

        On Error GoTo L0

        If FORM_LOAD_SW = 0 Then Exit Sub '初期起動中を見ています。

        Select Case Me.WindowState
            Case System.Windows.Forms.FormWindowState.Minimized
                Timer4.Enabled = False
            Case System.Windows.Forms.FormWindowState.Normal, System.Windows.Forms.FormWindowState.Maximized
                Timer4.Enabled = True

                work_dw.RefreshPicture(0, True)

        End Select
L0:
    End Sub

	''' <summary>
	''' The clicked PRI item's index is stored in wx(MENU_VIEW3_2) before the print form opens. The
	''' toolbar Print button reuses this handler with PRI(0), so it always stores 0.
	''' </summary>
	Public Sub PRI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PRI.Click
		Dim Index As Short = PRI.GetIndex(CType(eventSender, System.Windows.Forms.ToolStripMenuItem))
        wx(MENU_VIEW3_2) = Index
        FileLyoutModule.MENU_code = 8
        Call MENU_NAME_DISP()

        Dim x As Short = 999
        Call MSG_DISP(x)

		' PRIKIND is reset and the wait cursor is set before Print_Proc is shown through
		' WindowShow.
		EE_Module1.PRIKIND = 0
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        WindowShow(My.Forms.Print_Proc, Me)

	End Sub

	''' <summary>
	''' Passes the key and shift state by reference to key_in_proc, so any change it makes to
	''' KeyCode or Shift reaches the caller.
	''' </summary>
	Private Sub sita_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		Call key_in_proc(KeyCode, Shift)
	End Sub
    Private Sub SOU_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sou.Click

        ' Any sou check box click goes to CSOU_Click with that box's array index, not offset by
        ' TOP_SOU_NO.
        Dim Index As Short = sou.GetIndex(CType(eventSender, System.Windows.Forms.CheckBox))
        Call CSOU_Click(Index)

    End Sub
    Private Sub sou_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles sou.MouseDown

        ' Only the right button acts. Index is offset by TOP_SOU_NO, and no dialog opens when the
        ' sum passes SOU_NO_MAX. Example: TOP_SOU_NO 10, box 5 and SOU_NO_MAX 12 give 15, so
        ' nothing happens.
        Dim Index As Short = sou.GetIndex(CType(eventSender, System.Windows.Forms.CheckBox))
        Select Case eventArgs.Button
            Case System.Windows.Forms.MouseButtons.Right
                Index = Index + FileLyoutModule.TOP_SOU_NO
                If Index > FileLyoutModule.SOU_NO_MAX Then
                    Exit Sub
                End If
                WindowShow(My.Forms.ZokuSet, Nothing)
        End Select

    End Sub
    Private Sub sou_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles sou.MouseMove

        Dim value As String
        Dim pp As Short

        Dim Index As Short = sou.GetIndex(CType(eventSender, System.Windows.Forms.CheckBox))
        ' When the offset index is out of range or mini_win_ON(MENU_SEPA2) is Show, the tooltip is
        ' left unchanged, and MSG_DISP(999) runs only if MENU_code is already 999.
        If (FileLyoutModule.TOP_SOU_NO + Index > FileLyoutModule.SOU_NO_MAX) Or (mini_win_ON(MENU_SEPA2) = ShowStatus.Show) Then
            If FileLyoutModule.MENU_code = 999 Then
                Call MSG_DISP(999)
                Exit Sub
            End If
        Else
            ' The tooltip is the text after the first colon of ACT_SOU_NAME. Example: "3:GND"
            ' gives pp = 2 and Mid(value, 3, 3) = "GND". With no colon pp is 0 and the whole name
            ' is kept.
            value = FileLyoutModule.ACT_SOU_NAME(FileLyoutModule.TOP_SOU_NO + Index)
            pp = InStr(1, value, ":")
            value = Mid(value, pp + 1, Len(value) - pp)
            ' Comparing first means the tooltip is not reset on every mouse-move event once it
            ' already has the right text.
            If ToolTip1.GetToolTip(sou(Index)) <> value Then
                ToolTip1.SetToolTip(sou(Index), value)
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler for all top-level toolbar buttons. It switches on the item's Name, so renaming
    ''' an item in the designer disconnects it from its case here without any error.
    ''' </summary>
    Private Sub tbrButton_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Open.ButtonClick, Print.Click, Save.Click, _tbrButton_Button4.Click, ZoomInRyou.Click, ZoomIn.Click, ZoomOut.Click, View.Click, ViewMode.Click, _3D.Click, Conduction.Click, _Property.Click, Net.Click, NetLST.Click, Rats.Click, PartNet.Click, VGDisp.Click, Parts.Click, Find.Click, FindParts.Click, _tbrButton_Button22.Click, Measure.Click, Aperture.Click, Edit.Click, _tbrButton_Button26.Click, SIMYU.Click, Plist.Click, PartCol.Click, PartOnOff.Click, SigNet.Click, HoleOnOff.Click, _3D_PARTS.Click, _tbrButton_Button11.Click, SurfaceChange.Click, DefColChange.Click, Capture.Click, Comparison.Click

        Dim TdBt As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
        ' While MENU_code is 181 only the five zoom and view buttons get through; every other
        ' button returns without action.
        If FileLyoutModule.MENU_code = 181 Then
            Select Case TdBt.Name
                Case "ZoomInRyou", "ZoomIn", "ZoomOut", "View", "ViewMode"
                Case Else
                    Exit Sub
            End Select
        End If

        Select Case TdBt.Name
            Case "Open"
                ' PayViewer bit 64 redirects Open and Save to a1(150) and a1(152) instead of their
                ' usual entries.
                If (PayViewer And 64) <> 0 Then
                    Call a1_Click(a1(150), New System.EventArgs())
                Else
                    Call a1_Click(a1(1), New System.EventArgs())
                End If

            Case "Print"
                Call PRI_Click(PRI(0), New System.EventArgs())

            Case "Save"
                If (PayViewer And 64) <> 0 Then
                    Call a1_Click(a1(152), New System.EventArgs())
                Else
                    Call a1_Click(a1(MENU_VIEW3_2), New System.EventArgs())
                End If

            Case "ZoomInRyou"
                Call a2_Click(a2(2), New System.EventArgs())
            Case "ZoomIn"
                Call a2_Click(a2(0), New System.EventArgs())
            Case "ZoomOut"
                Call a2_Click(a2(1), New System.EventArgs())
            Case "View"
                Call a2_Click(a2(3), New System.EventArgs())
            Case "ViewMode"
                Call a2_Click(a2(4), New System.EventArgs())

            Case "_3D"
                ' Both 3D buttons call a2(6); they differ only in the value of WTHE(0), set to 0
                ' or 1 just before the call.
                WTHE(0) = 0
                Call a2_Click(a2(6), New System.EventArgs())

            Case "_3D_PARTS"
                WTHE(0) = 1
                Call a2_Click(a2(6), New System.EventArgs())

            Case "Conduction"
                Call a3_Click(a3(0), New System.EventArgs())

            Case "_Property"
                Call a3_Click(a3(1), New System.EventArgs())

            Case "Net"
                Call a3_Click(a3(2), New System.EventArgs())

            Case "Rats"
                Call a3_Click(a3(3), New System.EventArgs())

            Case "Parts"
                Call a3_Click(a3(7), New System.EventArgs())
            Case "Find"
                Call a3_Click(a3(MENU_PARTL), New System.EventArgs())
            Case "FindParts"
                Call a3_Click(a3(MENU_PARTF), New System.EventArgs())


            Case "Measure"
                Call a5_Click(a5(MENU_VIEW3_2), New System.EventArgs())
            Case "Aperture"
                Call a5_Click(a5(MENU_NETLS), New System.EventArgs())
            Case "Clip"
                Call a5_Click(a5(MENU_SEPA4), New System.EventArgs())
            Case "Edit"
                Call Declare_System.Sleep(1000) '★待ちを入れる
                Call a5_Click(a5(60), New System.EventArgs())


            Case "VGDisp"
                Call a3_Click(a3(6), New System.EventArgs())

            Case "NetLST"
                Call a3_Click(a3(MENU_VIEW3_2), New System.EventArgs())

            Case "SIMYU"
                Call a5_Click(a5(70), New System.EventArgs())

            Case "Plist"
                Call a5_Click(a5(71), New System.EventArgs())

            Case "PartNet"
                Call a3_Click(a3(4), New System.EventArgs())

            Case "SigNet"
                Call a3_Click(a3(5), New System.EventArgs())

            Case "PartCol"
                ' A zero col in the first PcolTbl entry shows an error message and stops before
                ' any mini form is unloaded.
                If PcolTbl(0).col = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(8425), , UpgradeUtility.ResourcesGetString(1562)) ''描画モードのエラーです。
                    Exit Sub

                End If
                Call UNLOAD_MINI_FORM(99)
                ' wx(MENU_PROP) is set to 105 after the mini forms are unloaded and before
                ' frmSigCol is shown.
                wx(MENU_PROP) = 105
                WindowShow(My.Forms.frmSigCol, Nothing)

            Case "PartOnOff"
                ' Any nonzero PcolOnOff becomes 0 and zero becomes 1, then the window is redrawn.
                If PcolOnOff Then
                    PcolOnOff = 0
                Else
                    PcolOnOff = 1

                End If
                REDRAW_WIN()

            Case "HoleOnOff"
                HoleSizeOnOff = Not HoleSizeOnOff
                ' Disp_Color_Call(-1) runs before REDRAW_WIN here, in the same order as in
                ' DefColChange.
                Call Disp_Color_Call(-1) '20071110　追加
                REDRAW_WIN()

            Case "SurfaceChange"
                ' Any DHatch other than 1 becomes 1, and 1 becomes DefHatch.
                If DHatch = 1 Then
                    DHatch = DefHatch
                Else
                    DHatch = 1
                End If
                REDRAW_WIN()

            Case "DefColChange"
                ' A zero SigCol is first raised to 1, then bit 2 is flipped. Examples: 0 becomes
                ' 3, 3 becomes 1, 1 becomes 3, and 2 becomes 0.
                If SubFileLyoutModule.Config().View().SigCol = 0 Then
                    SubFileLyoutModule.Config().View().SigCol = 1
                End If
                SubFileLyoutModule.Config().View().SigCol = SubFileLyoutModule.Config().View().SigCol Xor 2
                Call Disp_Color_Call(-1)
                REDRAW_WIN()

            Case "Capture"
                ' The bitmap is sized from work_dw, and P1 is drawn into it starting at the
                ' top-left corner. Finally disposes the bitmap even if drawing or the clipboard
                ' call throws.
                Dim picSrc As New System.Drawing.Bitmap(work_dw.Width, work_dw.Height)
                Try
                    With work_dw.P1
                        .DrawToBitmap(picSrc, New System.Drawing.Rectangle(0, 0, work_dw.Width, work_dw.Height))
                    End With
                    System.Windows.Forms.Clipboard.SetImage(picSrc)
                Finally
                    picSrc.Dispose() '後片付け
                End Try

            Case "Comparison" '2011/06/14 追加
                _a5_comp_Click(_a5_comp, New System.EventArgs())

        End Select
    End Sub

    ''' <summary>
    ''' Each drop-down item is matched by either a short name or its designer name, and each case
    ''' calls a fixed a1 entry. The Open item always goes to a1(1), unlike the toolbar Open button,
    ''' which checks bit 64.
    ''' </summary>
    Private Sub tbrButton_ButtonMenuClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tbrButton_Button1_ButtonMenu1.Click, _tbrButton_Button1_ButtonMenu2.Click, _tbrButton_Button1_ButtonMenu3.Click, _tbrButton_Button1_ButtonMenu4.Click, _tbrButton_Button1_ButtonMenu5.Click, _tbrButton_Button1_ButtonMenu6.Click, _tbrButton_Button1_ButtonMenu7.Click, _tbrButton_Button1_ButtonMenu8.Click, _tbrButton_Button1_ButtonMenu9.Click, _tbrButton_Button1_ButtonMenu10.Click, _tbrButton_Button16_ButtonMenu1.Click, _tbrButton_Button1_ButtonMenu11.Click
        ' The cast expects a ToolStripMenuItem, so a sender of any other type raises
        ' InvalidCastException here.
        Dim TdBt As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripMenuItem)
        Select Case TdBt.Name
            Case "PWS", "_tbrButton_Button1_ButtonMenu1"
                Call a1_Click(a1(MENU_SEPA4), New System.EventArgs())
            Case "NC", "_tbrButton_Button1_ButtonMenu2"
                Call a1_Click(a1(40), New System.EventArgs())
            Case "DSN", "_tbrButton_Button1_ButtonMenu3"
                Call a1_Click(a1(50), New System.EventArgs())
            Case "EXP", "_tbrButton_Button1_ButtonMenu4"
                Call a1_Click(a1(52), New System.EventArgs())

            Case "ALG", "_tbrButton_Button1_ButtonMenu5"

                Call a1_Click(a1(54), New System.EventArgs())
            Case "Gerber", "_tbrButton_Button1_ButtonMenu6"
                Call a1_Click(a1(60), New System.EventArgs()) '20110111
            Case "GerberAdd", "_tbrButton_Button1_ButtonMenu7"
                Call a1_Click(a1(65), New System.EventArgs())
            Case "Mount", "_tbrButton_Button1_ButtonMenu8"
                Call a1_Click(a1(67), New System.EventArgs())

            Case "DXF", "_tbrButton_Button1_ButtonMenu11"
                Call a1_Click(a1(70), New System.EventArgs())

            Case "Image", "_tbrButton_Button1_ButtonMenu9"
                Call a1_Click(a1(79), New System.EventArgs())
            Case "Open", "_tbrButton_Button1_ButtonMenu10"
                Call a1_Click(a1(1), New System.EventArgs())
        End Select

    End Sub
End Class
