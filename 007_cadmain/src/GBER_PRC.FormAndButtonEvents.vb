' Event handlers for a form that keeps a list of up to 100 file entries (S_DT, with flags S_SW and
' D_SW), shows ten of them at a time from DISP_TOP, and reads or writes GIN settings files through
' PARA_IN and PARA_OUT. Load saves D_code into BK_code, fills the combo boxes and the aperture
' list from DC_TBL, resets the entry list and picks which GIN file to read based on wx(10), the
' license and PayViewer. The button and mouse handlers load, save or clear the list, open an
' entry's file, or clear layer data on the active board. The NOIN key handlers edit one visible
' row's layer attribute. FormClosing blocks the close while PROCESS_SW is above zero, and
' FormClosed puts back menu, board and D_code state and may go on to open the NCIN window.
#Region "Option / Import"
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
#End Region

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hovering over either CMD_IN button shows the same status message.
    ''' </summary>
    Private Sub CMD_IN_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _CMD_IN_0.MouseMove, _CMD_IN_1.MouseMove
        Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_IN)
        Call MSG_DISP(106)
    End Sub
    ''' <summary>
    ''' The button index picks the action: 0 loads a GIN file with PARA_IN, 1 saves one with
    ''' PARA_OUT, and 2 clears the entry list after a Yes/No prompt.
    ''' </summary>
    Private Sub CMD_L_S_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_L_S_1.Click, _CMD_L_S_0.Click, _CMD_L_S_2.Click

        Dim i As Integer
        Dim fpath As String

        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_L_S)
        ' Clearing resets the same display and entry state that Load resets, and also blanks the
        ' ten visible rows.
        If Index = 2 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(8495), MsgBoxStyle.YesNo, "") = MsgBoxResult.No Then
                Exit Sub
            End If

            Me.DISP_MAX = 0
            Me.DISP_TOP = 0
            Me.first_sw = 0

            ' PP is indexed 1 to 10 and S_DT, S_SW and D_SW are indexed 1 to 100, while the row
            ' controls below are indexed 0 to 9.
            For i = 1 To 10
                Me.PP(i) = 0
            Next

            For i = 1 To 100
                Me.S_DT(i).Clear()
                Me.S_SW(i) = 0
                Me.D_SW(i) = 0
            Next

            For i = 0 To 9
                Me.SNO(i).Text = ""
                Me.SNO(i).BackColor = System.Drawing.Color.White
                Me.FIL_NM(i).Text = ""
                Me.ToolTip1.SetToolTip(Me.FIL_NM(i), "")
                Me.S_NM(i).Text = ""
            Next

            ' Returning here keeps the clear action from reaching the file dialogs and PARA_IN or
            ' PARA_OUT.
            Exit Sub
        ElseIf Index = 0 Then
            Dim ofd As New DialogUtility.OpenFileDialogEX
            With ofd
                .DefaultExt = "GIN"
                If .Multiselect Then .FileName = ""
                .Filter = UpgradeUtility.ResourcesGetFilter(1793)
                .InitialDirectory = ""
                .Title = UpgradeUtility.ResourcesGetString(1795)
                .ShowDialog()

                fpath = .FileName
            End With
        Else
            Dim sfd As New DialogUtility.SaveFileDialogEX
            sfd.DefaultExt = "GIN"
            sfd.FileName = ""
            sfd.Filter = UpgradeUtility.ResourcesGetFilter(1793)
            sfd.InitialDirectory = ""
            sfd.Title = UpgradeUtility.ResourcesGetString(1794)
            sfd.ShowDialog()

            fpath = sfd.FileName
        End If

        ' An empty path, for example when no file was chosen, ends the handler before PARA_IN or
        ' PARA_OUT receives it.
        If fpath.Length = 0 Then
            Exit Sub
        End If


        If Index = 0 Then
            Call PARA_IN(1, fpath)
        Else
            Call PARA_OUT(1, fpath)
        End If

    End Sub
    ''' <summary>
    ''' The hint depends on the button and on whether wx(10) is below 3. Index 0 shows 96 or 110,
    ''' index 1 shows 105 or 111, and index 2 always shows 266.
    ''' </summary>
    Private Sub CMD_L_S_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _CMD_L_S_1.MouseMove, _CMD_L_S_0.MouseMove, _CMD_L_S_2.MouseMove
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_L_S)
        If Index = 0 Then
            If wx(10) < 3.0# Then
                Call MSG_DISP(96)
            Else
                Call MSG_DISP(110)
            End If
        ElseIf Index = 2 Then
            Call MSG_DISP(266)
        Else
            If wx(10) < 3.0# Then
                Call MSG_DISP(105)
            Else
                Call MSG_DISP(111)
            End If
        End If
    End Sub

    '    ﾚｲﾔ全てを消去する
    Private Sub CMD_LAY_DEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_LAY_DEL.Click
        ' Xa runs over Tfix entries 1 to 273. Entries 256 to 269 are always kept. Entries 270 and
        ' 271 are kept only when PayViewer has bit 64 set, so they are cleared when PayViewer is 0
        ' and kept when it is 64.
        Dim Xa As Integer
        Dim tf As TFIndex

        If MsgBox(UpgradeUtility.ResourcesGetString(3286), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
        For Xa = 1 To 273
            If CaseUtility.Range(Xa, 256, 269) Then
            ElseIf (Xa = 270 Or Xa = 271) And (PayViewer And 64) = 64 Then
            Else
                tf = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(Xa)
                ' For an entry with flg = 1, setting EP to SP and CNT to 0 leaves it with an empty
                ' range. SetAt then writes the changed copy back into Tfix.
                If tf.flg = 1 Then
                    tf.EP = tf.SP
                    tf.CNT = 0
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetAt(Xa, tf)
                End If
            End If

        Next
        ' After the loop, the board data is packed and the layer panel and list are emptied. The
        ' pick and map data are rebuilt before the window is redrawn.
        DataSetLibrary.DataSet.ActiveBoardFile().PackTfdt(1)
        MIRACLE_1.VLP_SubPanel.Height = 28
        LayerDatas.Clear()
        MIRACLE_1.LayerList.Items.Clear()
        Call PickAll()
        Call MapAll()
        My.Application.DoEvents()
        Call REDRAW_WIN()

    End Sub

    ''' <summary>
    ''' Dividing eventArgs.Button by &amp;H100000 turns MouseButtons.Left (&amp;H100000) into 1 and
    ''' MouseButtons.Right (&amp;H200000) into 2.
    ''' </summary>
    Private Sub cmdDefault_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdDefault.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim xf As String = PathUtility.SYS_DIR & "GBR\" & "Gerber.gin"
        Dim apt As String
        ' A confirmed right click deletes SYS_DIR\GBR\Gerber.gin. Any other button, once
        ' confirmed, saves the active board's apertures to Gerber.apt and the current settings to
        ' Gerber.gin. Load falls back to reading that same Gerber.gin.
        If Button = 2 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(8462), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(569)) = MsgBoxResult.No Then
                Exit Sub
            Else
                FileUtility.FileDelete(xf)
            End If
        Else
            Dim MSG As String = UpgradeUtility.ResourcesGetString(7446)
            Dim Style As Short = MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            Dim Title As String = UpgradeUtility.ResourcesGetString(7451)
            If MSGBOXF(MSG, Style, Title) = MsgBoxResult.No Then Exit Sub
            apt = PathUtility.SYS_DIR & "GBR\" & "Gerber.apt"
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.Save(apt)
            Call PARA_OUT(1, xf)
        End If
    End Sub

    ''' <summary>
    ''' A left click passes the row to SetGinFile. Any other button opens the file of the matching
    ''' entry, and only when its FIL is not empty.
    ''' </summary>
    Private Sub FIL_NM_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles FIL_NM.MouseDown
        Dim Index As Integer = FIL_NM.GetIndex(eventSender)
        Dim WS As Integer
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            SetGinFile(Index)
        Else
            ' A visible row maps to a 1-based entry. For example, with DISP_TOP = 20 and row 3,
            ' the entry is S_DT(24).
            WS = DISP_TOP + Index + 1
            If Me.S_DT(WS).FIL.Length > 0 Then
                Call ShellUtility.Wpad(Me.S_DT(WS).FIL)
            End If
        End If
    End Sub
    Private Sub FIL_NM_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles FIL_NM.MouseMove
        If wx(10) < 3.0# Then
            Call MSG_DISP(95)
        Else
            Call MSG_DISP(108)
        End If
    End Sub

    Private Sub GBER_PRC_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' MENU_code is read before it is set to 999, so the SetInitialize branch below still sees
        ' the menu code that was active when the form closed.
        Dim entryCode As Short = MENU_code
        PutLayerColor()
        Call MENU_LOCK_OFF()
        Call LDL_Load(B_FILE_NAME)
        MENU_code = 999
        Call MSG_DISP(999)
        Call MENU_NAME_DISP()
        mini_win_ON(8) = ShowStatus.Hide

        ' flgCan is set to False at Load. When it is True, closing from menu code 5 runs
        ' SetInitialize, and closing from any other menu code restores the board and resets layer
        ' colours and names.
        If flgCan Then
            If entryCode = 5 Then
                Call SetInitialize()
            Else
                Call RestoreBoard()
                Call LAY_COL_NAME_SET(0)
            End If
        End If

        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(0, True)
        Me.Left = miracle_1.Left + (miracle_1.Width - Me.Width) / 2

        ' D_code goes back to the value saved in BK_code at Load, as FormClosing also does.
        D_code = BK_code
        ' Load deletes LOOP_NC.TXT, so this step only acts on a copy written while the form was
        ' open. Its first line is a count and the lines after it are names.
        Dim sfile As String = PathUtility.TEMP_DIR & "LOOP_NC.TXT"
        If FileUtility.GetFileExists(sfile) Then
            Dim rdt() As String = FileUtility.ReportALReader(sfile)
            Dim actCnt As Short
            Dim tnm As String
            Dim sch As String
            actCnt = Val(rdt(0))
            tnm = rdt(1)
            ' A first name that starts with "3" has its first two characters removed before it
            ' goes to Get_PWS_Dcode. With a count of 1 the file is deleted and the handler ends
            ' without opening NCIN.
            If Strings.Left(tnm, 1) = "3" Then
                tnm = Strings.Right(tnm, Len(tnm) - 2)
                Call Get_PWS_Dcode(tnm)
                If actCnt = 1 Then
                    Call FileUtility.FileDelete(sfile)
                    Exit Sub
                Else
                    ' Otherwise the first name is dropped and the count goes down by one. For
                    ' example, "3", A, B, C becomes " 2", B, C. Str adds a leading space, which
                    ' Val reads back without trouble.
                    actCnt -= 1
                    Dim stfi As String = PathUtility.TEMP_DIR & "LOOP_NC.TXT2"
                    Call FileUtility.FileDelete(stfi)
                    Dim sw As New ArrayList
                    sw.Clear()
                    sw.Add(Str(actCnt))
                    Dim i As Integer
                    For i = 2 To actCnt + 1
                        sch = rdt(i)
                        sw.Add(sch)
                    Next i
                    ' The new list is written to a second file, then renamed over the original
                    ' after the original is deleted.
                    Call FileUtility.ReportWriter(stfi, sw)
                    Call FileUtility.FileDelete(sfile)
                    Call FileUtility.RenameFile(stfi, sfile)
                End If
            End If

            ' MENU_code is set to 808 only while NCIN is being shown, then set back to 999. This
            ' also happens when the first name does not start with "3" and the file is left as it
            ' was.
            MENU_code = 808
            Call MENU_NAME_DISP()
            Call UNLOAD_MINI_FORM(99)
            wx(10) = 0
            WindowShow(NCIN, Nothing)
            MENU_code = 999
            Call MENU_NAME_DISP()
        End If
    End Sub
    Private Sub GBER_PRC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim MCODE As Short
        Dim DIST As Single
        Dim tmpap(), tmpdc() As String
        Dim i, j As Short
        Dim MENU_code2 As Short

        Call InitializeControls()
        Call GBER_PRC_InitString()

        Call SetCharset(Me)
        flgCan = False
        ' MENU_code is put back after UNLOAD_MINI_FORM(99), so the MENU_code = 5 check below and
        ' the entryCode at close see the value from before the call.
        MCODE = MENU_code
        Call UNLOAD_MINI_FORM(99)
        MENU_code = MCODE
        ' D_code is saved here and put back on close.
        BK_code = D_code
        TmpCode = 0
        DIST = 0
        ' DC_TBL(0).cd holds the entry count. The loop finds the largest R(0) among entries with
        ' typ 0 and cd below 10000 and keeps its code. TmpCode stays set only when that radius is
        ' positive but no more than 0.001. For example, radii 0.0005 and 0.001 give the code of
        ' the 0.001 entry, while adding a 0.05 entry gives 0.
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).typ = 0 And DC_TBL(i).cd < 10000 Then
                If DIST < DC_TBL(i).R(0) Then
                    DIST = DC_TBL(i).R(0)
                    TmpCode = DC_TBL(i).cd
                End If
            End If
        Next i
        If DIST > 0.001 Then
            TmpCode = 0
        End If

        ' With PayViewer set, the form is placed at three times the screen height, below the
        ' visible screen area.
        If PayViewer Then
            Me.Top = Screen.PrimaryScreen.Bounds.Height * 3
            If License.IsDC Or PayViewer = 64 Then
                Auto_LAY.Checked = True
            Else
                Auto_LAY.Checked = False
            End If
        Else
            Me.Top = miracle_1.Top + (miracle_1.Height - Me.Height) / 2
        End If
        Me.Left = miracle_1.Left + (miracle_1.Width - Me.Width) / 2

        '**************** combo box set ****************
        tmpap = New String() {" 2", " 3", " 4", " 5"}
        tmpdc = New String() {" 2", " 3", " 4", " 5", " 6"}
        Dim tmpfunc() As String = New String() {" M00", " M01", " M02", " M03", " M30"}
        Dim tmptc() As String = New String() {" CR", " LF"}
        box(0).Items.AddRange(tmpap)
        box(1).Items.AddRange(tmpdc)
        box(2).Items.AddRange(tmpfunc)
        box(3).Items.AddRange(tmptc)
        Me.ListBox1.Items.Clear()
        ' The list takes radii strictly between 0.009 and 0.0501. For example, 0.01 shows as
        ' "0.01" and 0.06 is skipped. If no radius qualifies, the smallest typ 0 radius is added
        ' instead, so selecting index 0 afterwards has an item to select.
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).cd < 10000 And DC_TBL(i).typ = 0 _
                    And DC_TBL(i).R(0) > 0.009 And DC_TBL(i).R(0) < 0.0501 Then
                Me.ListBox1.Items.Add(Format(DC_TBL(i).R(0), "0.####"))
            End If
        Next i
        If Me.ListBox1.Items.Count = 0 Then
            DIST = 999
            For i = 1 To DC_TBL(0).cd
                If DC_TBL(i).typ = 0 And DC_TBL(i).cd < 10000 Then
                    If DIST > DC_TBL(i).R(0) Then
                        DIST = DC_TBL(i).R(0)
                        j = i
                    End If
                End If
            Next i
            Me.ListBox1.Items.Add(Format(DC_TBL(j).R(0), "0.####"))
        End If
        Me.ListBox1.SelectedIndex = 0

        '**************** 他のコントロ－ル設定 *****************
        LAY_DEL = UpgradeUtility.ResourcesGetString(4546)
        ' This is the same entry and display reset that CMD_L_S index 2 performs.
        Me.DISP_MAX = 0
        Me.DISP_TOP = 0
        Me.first_sw = 0
        For MENU_code2 = 1 To 10
            Me.PP(MENU_code2) = 0
        Next
        For MENU_code2 = 1 To 100
            Me.S_DT(MENU_code2).Clear()
            Me.S_SW(MENU_code2) = 0
            Me.D_SW(MENU_code2) = 0
        Next
        Me.PROCESS_SW = 0
        Me.PROCESS_CMP = False

        '**************** 層名設定 *****************
        For MENU_code2 = 1 To SOU_NO_MAX
            j = SOU_NO_TOU(MENU_code2)
            Me.SOUNM.Items.Add(ACT_SOU_NAME(MENU_code2))
        Next

        Me.EXT_GBR_SW.Checked = True  'Viewerの時、層番号・順番を変更しない 特殊WINDOWS 2008/10/29

        '----- 層変更 (LDL層変更レイヤーをワーク層に追加) 2010/02/12 -----
        If (Not License.IsViewer()) Then
            Me.SOUNM.Items.Add(LAY_DEL)
        End If

        Call ControlUtility.BetterComboBox(Me.SOUNM)

        If License.IsViewer() Then
            Me.GroupBox1.Visible = False
            RinW_FLG = False
        End If

        ' Below 3, wx(10) selects which GIN file is read at start-up. For wx(10) = 1 or model 8,
        ' only model 8 reads a file: PX_L2.gin when PL_TBL(0).PNo is below 5, otherwise PX_L4.gin,
        ' and only if Dir finds the file.
        If wx(10) < 3.0# Then
            ' 2006.02 新窓枠作りのルーチン追加
            Me.Label2.Text = UpgradeUtility.ResourcesGetString(4548)
            If wx(10) = 1.0# Or License.MODELNO = 8 Then
                Me.Text = UpgradeUtility.ResourcesGetString(7451)
                APName.Text = ""
                'PX_L2、PX_L4のガーバー読込
                If License.MODELNO = 8 Then
                    Dim tmpstr2 As String = PathUtility.SYS_DIR
                    If PL_TBL(0).PNo < 5 Then
                        tmpstr2 = tmpstr2 & "PX_L2.gin"
                    Else
                        tmpstr2 = tmpstr2 & "PX_L4.gin"
                    End If

                    If Len(Dir(tmpstr2, FileAttribute.Normal)) > 0 Then
                        Call PARA_IN(1, tmpstr2)
                    End If
                End If
            Else
                If License.IsViewer() Then
                    ' miracleの時
                    If MENU_code = 5 Then
                        Me.Text = UpgradeUtility.ResourcesGetString(7451)
                    Else
                        Me.Text = UpgradeUtility.ResourcesGetString(7442)
                    End If
                Else
                    Me.Text = UpgradeUtility.ResourcesGetString(1812)
                End If
                ' Other cases read the board file's name with a gin extension, falling back to
                ' SYS_DIR\GBR\Gerber.gin, the file that cmdDefault writes.
                Dim sfile As String = FileUtility.ChangeExtention(B_FILE_NAME, "gin")
                If FileUtility.GetFileExists(sfile) Then
                    Call PARA_IN(1, sfile)
                Else
                    sfile = PathUtility.SYS_DIR & "GBR\" & "Gerber.gin"
                    Call PARA_IN(1, sfile)
                End If
            End If

            '流し込み処理追加 2006.11
            CMD_IN(0).Visible = True
            CMD_IN(0).Enabled = False
            If License.MODELNO = 6 Then
                CMD_IN(0).Enabled = True
            End If
            APT_READ.Enabled = True
            DCode_READ.Enabled = True
            KARI_SW.Visible = False
        End If

        ' With wx(10) = 1, the data is reinitialised, the picture is cleared, and the KGXY values
        ' of Tfix index 0 and 290 to 296 are zeroed.
        If wx(10) = 1.0# Then
            Call NEW_DATA_INIT()
            work_dw.P1Graphics.Cls()
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKGXY(0, 0, 0)
            For i = 290 To 296
                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKGXY(i, 0, 0)
            Next
            Call LAY_COL_NAME_SET(0)
        End If

        ' CAPMSet names that contain MacroPre are parsed for the number after the prefix, and
        ' MacroAddCnt ends up two above the largest such number. For example, a suffix of 5 gives
        ' MCODE 6 and MacroAddCnt 7. CInt raises an error if the suffix is not numeric.
        MacroAddCnt = 1 : MacroRepCnt = 0
        ReDim MacroRep(2, 0)
        If CAPMSetCnt > 0 Then
            For i = 0 To CAPMSetCnt - 1
                If InStr(CAPMSet(0, i), MacroPre) > 0 Then
                    MCODE = CInt(Mid(CAPMSet(0, i), Len(MacroPre) + 1))
                    MCODE += 1
                    If MacroAddCnt <= MCODE Then MacroAddCnt = MCODE + 1
                End If
            Next i
        End If
        CMD_IN(0).Visible = True
        CMD_IN(0).Enabled = True
        Call MENU_LOCK_ON()
        Call MENU_NAME_DISP()
        mini_win_ON(8) = ShowStatus.Show
        ADD_DISP = False
        Me.MIR_JIKU.Items.Clear()
        Me.MIR_JIKU.Items.Add("無")
        Me.MIR_JIKU.Items.Add("X")
        Me.MIR_JIKU.Items.Add("Y")
        For i = 0 To 100
            MR_SW(i) = 0
            MR_XY(i) = 0
        Next
        ' The clear-layers button is hidden when the open board is PCB_DIR\Gerber.pcb.
        If B_FILE_NAME = PathUtility.PCB_DIR & "Gerber.pcb" Then
            CMD_LAY_DEL.Visible = False
        Else
            CMD_LAY_DEL.Visible = True
        End If

        ' With PayViewer = 0, the entries are emptied again and filled by SetGinFile or
        ' SetGinFolder depending on GBRFIL_TYPE. If any entries result, the form shrinks by the
        ' size of ING and ING moves to the corner.
        If PayViewer = 0 Then
            DISP_MAX = 0
            Auto_LAY.Checked = False
            For i = 1 To 100
                Me.S_DT(i).NO = 0
                Me.S_DT(i).ZOK = 0
                Me.S_DT(i).FIL = ""
                Me.S_DT(i).ZOKNM = ""
            Next

            If GBRFIL_TYPE = 0 Then Call SetGinFile(0) Else SetGinFolder(0)

            If DISP_MAX Then
                Me.EXT_GBR_SW.Checked = True
                Me.Width = Me.Width - Me.ING.Width
                Me.Height = Me.Height - Me.ING.Height
                Me.ING.Top = 0 : Me.ING.Left = 0
            End If

        End If
        ' The frame width and the client size are derived from the position of CMD_END, so moving
        ' that button resizes the form.
        Me.Frame1.Width = CMD_END.Right - Me.Frame1.Left
        V1.Left = CMD_END.Right - V1.Width
        Me.ClientSize = New System.Drawing.Size(CMD_END.Right + 2, CMD_END.Bottom + 2)

        Me.ING.Top = Me.lblFolder.Top + Me.lblFolder.Height
        Me.ING.Left = (Me.Width - Me.ING.Width) / 2
        Me.Left = miracle_1.Left + (miracle_1.Width - Me.Width) / 2
        Call FILE_PASS(FIL_PAS)
        Call ZOKUSEI_INT()
        ' Deleting the file here means FormClosed only reacts to a LOOP_NC.TXT written during this
        ' session.
        FileUtility.FileDelete(PathUtility.TEMP_DIR & "LOOP_NC.TXT")

    End Sub

    Private Sub GBER_PRC_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Call MSG_DISP(999)
    End Sub

    Private Sub GBER_PRC_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As CloseReason = eventArgs.CloseReason
        ' A nonzero PROCESS_SW cancels the close. D_code is still restored from BK_code even when
        ' the close is cancelled.
        If PROCESS_SW > 0 Then Cancel = True   ' フォームアンロード禁止 200/6/16
        eventArgs.Cancel = Cancel
        D_code = BK_code
    End Sub

    Private Sub Frame1_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
        Call MSG_DISP(999)
    End Sub

    Private Sub KARI_SW_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles KARI_SW.MouseMove
        Call MSG_DISP(114)
    End Sub
    ''' <summary>
    ''' Txt3 is laid over the clicked label with its trimmed text. SV_LB2 keeps the label index.
    ''' Set_Text runs before the editor is moved, while the previous SV_LB2 is still in place.
    ''' </summary>
    Private Sub Lb2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb2.Click
        Dim Index As Short = Lb2.GetIndex(eventSender)
        '一覧表移行の処理 2009/1/8
        Call Set_Text()
        Txt3.Left = Lb2.Item(Index).Left
        Txt3.Top = Lb2.Item(Index).Top
        Txt3.Text = Trim(Lb2.Item(Index).Text)
        Application.DoEvents()
        Txt3.Visible = True
        Txt3.Focus()
        SV_LB2 = Index
    End Sub
    ''' <summary>
    ''' This works like Lb2_Click, using Txt2 over the LB4 labels and SV_LB4 as the saved index.
    ''' </summary>
    Private Sub LB4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB4.Click
        Dim Index As Short = LB4.GetIndex(eventSender)
        '一覧表移行の処理 2009/1/8
        Call Set_Text()
        Txt2.Left = LB4.Item(Index).Left
        Txt2.Top = LB4.Item(Index).Top
        Txt2.Text = Trim(LB4.Item(Index).Text)
        Application.DoEvents()
        Txt2.Visible = True
        Txt2.Focus()
        SV_LB4 = Index
    End Sub

    ''' <summary>
    ''' Tag = 1 means the box was entered with the left button. The click that follows would move
    ''' the caret, so the whole text is selected again, and this happens only once.
    ''' </summary>
    Private Sub NOIN_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NOIN.MouseClick
        If NOIN.Tag = 1 Then
            NOIN.SelectionStart = 0
            NOIN.SelectionLength = Len(NOIN.Text)
        End If
        NOIN.Tag = 0
    End Sub

    Private Sub NOIN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NOIN.Enter
        NOIN.SelectionStart = 0
        NOIN.SelectionLength = Len(NOIN.Text)
        ' The MouseButtons property gives the buttons held at the moment of entry, not the event's
        ' own button.
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            NOIN.Tag = 1
        Else
            NOIN.Tag = 0
        End If
    End Sub
    Private Sub NOIN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles NOIN.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call key_in_proc(KeyCode, Shift)
        ' Escape brings back the text saved before the first accepted keystroke. Clearing first_sw
        ' lets the next edit save a new copy.
        If KeyCode = System.Windows.Forms.Keys.Escape AndAlso back_text.Length > 0 Then
            NOIN.Text = back_text
            NOIN.SelectionStart = 0
            NOIN.SelectionLength = NOIN.Text.Length
            first_sw = 0
        End If
    End Sub
    Private Sub NOIN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles NOIN.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim DD As Single
        Dim NO_IND As Integer
        Dim SW As Short
        ' Enter (character 13) accepts the number. INS_SW below 4 allows 1 to 30 and INS_SW = 4
        ' allows 1 to 200. Anything else beeps and restores back_text. Val reads the leading
        ' digits, so "12x" gives 12.
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            KeyAscii = 0
            DD = Val(NOIN.Text)
            If (INS_SW < 4 And (DD < 1 Or DD > 30)) Then GoTo nodata
            If INS_SW = 4 And (DD < 1 Or DD > 200) Then GoTo nodata

            Me.NO_IN.Visible = False

            ' The edited row maps to its entry the same way as in FIL_NM, at DISP_TOP + BK_INDEX +
            ' 1.
            NO_IND = Me.DISP_TOP + Me.BK_INDEX + 1

            '***** とりあえず丸めて表示 99/09/10 ***********

            S_DT(NO_IND).ZOKNM = SOUNM.Text & " " & CStr(DD)
            S_NM(BK_INDEX).Text = SOUNM.Text & " " & CStr(DD)

            '------- 表示１０００以下対応 ----------
            S_DT(NO_IND).ZOK = INS_SW * 30 + DD

            Call SOU_NO_CHK()

            SOUNM.Visible = False
            INS_SW = 0
        Else
            SW = 0
            ' MOJI_CHECK rejects a character by setting SW below 0. The first accepted character
            ' of an edit saves the current text as back_text.
            Call MOJI_CHECK(KeyAscii, SW)
            If SW < 0 Then
                KeyAscii = 0
            Else
                If Me.first_sw = 0 Then
                    back_text = NOIN.Text
                    Me.first_sw = 1
                End If
            End If
            GoTo aa
nodata:
            Beep()
            NOIN.Text = back_text
aa:
        End If


        ' A KeyAscii of 0 marks the key as handled, so Enter and rejected characters never reach
        ' the text box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

End Class
