' Drives part of a Gerber layer settings form. It sets localized captions, reads a D-code text
' file along with saved extraction options, and re-points layer file paths to a chosen folder. It
' also edits each visible row's mirror axis and offset through one shared popup combo and one
' shared text box, and splits buffered Gerber text into single records. Visible rows 0 to 9 map to
' records through DISP_TOP + row + 1, so the row index kept in Kix must be set before the popup
' editors commit. GBEdit keeps its buffer and positions in GBData, bn, bm and bo between calls, so
' callers must keep calling it while it returns 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form
#Region "フォーム初期利のための文字列をセット（FORM load前に）"
    ''' <summary>
    ''' Fills every caption and tooltip from resource string IDs; it must run before the form loads
    ''' so that controls show localized text.
    ''' </summary>
    Private Sub GBER_PRC_InitString()
        ' Lets a missing control or resource string skip just that one assignment instead of
        ' stopping the remaining captions.
        On Error Resume Next

        Me.Text = ResourcesGetString(1802)
        ING.Text = ResourcesGetString(1809)
        Label9.Text = ResourcesGetString(3592)
        NO_IN.Text = ResourcesGetString(5969)
        APT_READ.Text = ResourcesGetString(1521)
        DCode_READ.Text = ResourcesGetString(8687)
        Frame1.Text = ResourcesGetString(229)
        KARI_SW.Text = ResourcesGetString(2960)
        Label55.Text = ResourcesGetString(1594)
        Label66.Text = ResourcesGetString(3207)
        Me.ToolTip1.SetToolTip(Label66, ResourcesGetString(3207))
        Label20.Text = ResourcesGetString(2007)
        Label12.Text = ResourcesGetString(4455)
        Label11.Text = ResourcesGetString(4792)
        Label10.Text = ResourcesGetString(4996)
        Me.ToolTip1.SetToolTip(Label10, ResourcesGetString(4996))
        p(9).Text = ResourcesGetString(6647)
        p(8).Text = ResourcesGetString(3259)
        Me.ToolTip1.SetToolTip(p(8), ResourcesGetString(3259))
        Label16.Text = ResourcesGetString(3519)
        Label13.Text = ResourcesGetString(1919)
        p(4).Text = ResourcesGetString(2799)
        p(3).Text = ResourcesGetString(5342)
        Me.ToolTip1.SetToolTip(p(3), ResourcesGetString(5342))
        p(2).Text = ResourcesGetString(5576)
        Label3.Text = ResourcesGetString(4616)
        Me.ToolTip1.SetToolTip(Label3, ResourcesGetString(4616))
        Label1.Text = ResourcesGetString(3777)
        CMD_L_S(1).Text = ResourcesGetString(2273)
        CMD_L_S(0).Text = ResourcesGetString(2283)
        SOUNM.Text = ResourcesGetString(531)
        CMD_END.Text = ResourcesGetString(1828)
        CMD_IN(0).Text = ResourcesGetString(7857)
        CMD_IN(1).Text = ResourcesGetString(7856)
        FIL_NM(2).Text = ResourcesGetString(3860)
        FIL_NM(0).Text = ResourcesGetString(1366)
        Label2.Text = ResourcesGetString(4549)
        F2.Text = ResourcesGetString(7842)
        Cmd_ASCII(0).Text = ResourcesGetString(4363)
        Cmd_ASCII(1).Text = ResourcesGetString(1828)
        F21.Text = ResourcesGetString(7844)
        F22.Text = ResourcesGetString(3777)
        F23.Text = ResourcesGetString(3220)
        Opt3(0).Text = ResourcesGetString(5919)
        Opt3(1).Text = ResourcesGetString(5917)
        Me.ToolTip1.SetToolTip(Opt3(1), ResourcesGetString(5917))
        LB3(0).Text = ResourcesGetString(6755)       '"アパチャ番号"
        LB3(1).Text = ResourcesGetString(4625)
        LB3(2).Text = ResourcesGetString(5036)
        LB3(3).Text = ResourcesGetString(7845)
        LB3(4).Text = ResourcesGetString(7846)
        LB3(5).Text = ResourcesGetString(7847)
        LB3(6).Text = ResourcesGetString(7848)
        LB3(7).Text = ResourcesGetString(7849)
        LB3(8).Text = ResourcesGetString(8478)
        Label6(0).Text = ResourcesGetString(2335) & ":"
        Label6(1).Text = ResourcesGetString(3220)
        CMD_LAY_DEL.Text = ResourcesGetString(7377)

        Dim i As Short

        ' SNO and S_NM each have ten controls, indices 0 to 9, one per visible row.
        For i = 0 To 9
            Me.ToolTip1.SetToolTip(SNO(i), ResourcesGetString(7390))
        Next i

        For i = 0 To 9
            Me.ToolTip1.SetToolTip(S_NM(i), ResourcesGetString(8460))
        Next i
        ToolTip1.SetToolTip(cmdDefault, ResourcesGetString(8461))
        CMD_L_S(2).Text = ResourcesGetString(8463)
        EXT_GBR_SW.Text = ResourcesGetString(8553)
        LP_SW.Text = ResourcesGetString(8554)
        File_EXT.Text = ResourcesGetString(9170)
        Label22.Text = ResourcesGetString(9171)
        Cmd_EXT_0.Text = ResourcesGetString(5481)
        Cmd_EXT_1.Text = ResourcesGetString(601)
        Cmd_EXT_2.Text = ResourcesGetString(2283)
        Cmd_EXT_3.Text = ResourcesGetString(2273)
        Cmd_EXT_4.Text = ResourcesGetString(9173)
        Cmd_EXT_5.Text = ResourcesGetString(9172)
        Cmd_EXT_6.Text = ResourcesGetString(9176)
        Cmd_EXT_7.Text = ResourcesGetString(4284)
        Cmd_EXT_8.Text = ResourcesGetString(268)
        Label017.Text = ResourcesGetString(4547)
        Label018.Text = ResourcesGetString(9167) 'DSとＷの頭に”-“を付加する  
        Label021.Text = ResourcesGetString(9168) '線条①,②,③にも"-"を付加する
        Label18.Text = ResourcesGetString(4522) & "/" & ResourcesGetString(9174) '"テンプレート名"
        Me.ToolTip1.SetToolTip(Label18, ResourcesGetString(9312))     '"同時出力機能でテンプレートから出力する時に、テンプレート名の後にファイル名を追加して出力するか否かの選択です。"
        Me.ToolTip1.SetToolTip(lblFolder, ResourcesGetString(9313))   '"同時出力機能でテンプレートから出力する時、リストの４行目にあるフォルダ名を先頭に付加するかどうかの選択です。"
        Me.ListView1.Columns(0).Text = ResourcesGetString(4547)
        Me.ListView1.Columns(1).Text = ResourcesGetString(9167)
        Me.ListView1.Columns(2).Text = ResourcesGetString(9168)
        Command1.Text = ResourcesGetString(230)
        Command2.Text = ResourcesGetString(5866)
        F24.Text = ResourcesGetString(8573)
        Opt4(0).Text = ResourcesGetString(8574)
        Opt4(1).Text = ResourcesGetString(8575)
        ' F22 gets a second caption here; being later, this one is what stays on screen.
        F22.Text = ResourcesGetString(8770)
        F23.Text = ResourcesGetString(3220)
        Opt3(0).Text = ResourcesGetString(5919)
        Opt3(1).Text = ResourcesGetString(5917)
        Auto_LAY.Text = ResourcesGetString(9352)
        CMD_Chenge.Text = ResourcesGetString(7914)
        ToolTip1.SetToolTip(CMD_Chenge, ResourcesGetString(9495))
        GroupBox1.Text = ResourcesGetString(8564)
        RinW_SW0.Text = ResourcesGetString(9354)
        RinW_SW1.Text = ResourcesGetString(9355)
        Me.ToolTip1.SetToolTip(RinW_SW1, ResourcesGetString(9355))
        CAP_SW.Text = ResourcesGetString(9142)
        cmdDefault.Text = ResourcesGetString(8842)
        Label21.Text = ResourcesGetString(9143)
        ' 20081106 追加
        Label15.Text = ResourcesGetString(4547)
        lblFolder.Text = ResourcesGetString(7931)
        ' End追加
    End Sub
#End Region
    ''' <summary>
    ''' Refreshes rows only when the drag ends (EndScroll), so V1_Change runs once per scroll rather
    ''' than on every intermediate step.
    ''' </summary>
    Private Sub V1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles V1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                V1_Change(eventArgs.NewValue)
        End Select

    End Sub

    ''' <summary>
    ''' Lets the user pick a D-code text file, shows its path and first line in the F2 panel, then
    ''' restores the saved extraction options from APTEXT.PRM into the panel's labels and option
    ''' buttons.
    ''' </summary>
    Private Sub DCode_READ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DCode_READ.Click
        Dim ext As ASCII_PARA
        Dim fld As Common.DialogUtility.OpenFileDialogEX '宣言
        Dim fnm, fnm2 As String
        Dim filesize As Integer
        fld = New Common.DialogUtility.OpenFileDialogEX
        fld.DefaultExt = "txt" '拡張子が.txtのデータ表示
        fld.Title = ResourcesGetString(7842) 'タイトルの設定
        fld.Filter = ResourcesGetFilter(7841) '拡張子の指定
        fld.FileName = "" '初期表示
        fld.ShowDialog() 'ダイアログボックスを表示する
        If (fld.FileName.Length = 0) Then '未選択だった場合
            Exit Sub
        End If
        fnm = fld.FileName '変数にファイル名を代入
        filesize = FileUtility.GetFileSize(fnm, -1) 'ファイルサイズ取得
        ' Files under 10 bytes are rejected with a message before any reading.
        If filesize < 10 Then
            MsgBox(ResourcesGetString(454) & Chr(13) & fnm, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub
        End If
        'pwsファイルならインポートメニューへ 20050929
        If Get_PWS_Dcode(fnm) = True Then Exit Sub
        'PWS時以外は 20050929
        Label5(0).Text = fnm
        Me.ToolTip1.SetToolTip(Label5(0), fnm)
        Dim r As System.IO.StreamReader
        r = New System.IO.StreamReader(fnm, FileUtility.Encode)
        ' fnm is reused to hold the file's first line, which becomes the Label5(1) caption and
        ' tooltip.
        fnm = r.ReadLine()
        r.Close()
        r.Dispose()
        F2.Left = 0 : F2.Top = 0
        F2.Visible = True
        Label5(1).Text = fnm
        Me.ToolTip1.SetToolTip(Label5(1), fnm)
        ' Clearing both saved selections to -1 means no column label starts out selected in the
        ' panel.
        SV_LB2 = -1 : SV_LB4 = -1
        ext.Initialize()
        fnm2 = PathUtility.SYS_DIR & "APTEXT.PRM"
        filesize = FileUtility.GetFileSize(fnm2, -1)
        ' The parameter file is only read when it is larger than 10 bytes; otherwise the panel
        ' keeps its current values.
        If filesize > 10 Then
            FileUtility.BinaryGetOriginal(fnm2, ext) 'ファイル読込み
            Dim i As Integer
            For i = 0 To 4
                ' Poji(0..4) fill the five LB4 labels and knm(0..6) fill the seven Lb2 labels.
                LB4(i).Text = CStr(ext.Poji(i))
            Next i
            For i = 0 To 6
                Lb2(i).Text = ext.knm(i)
            Next i
            Dim j As Integer

            j = ext.Poji(5)
            ' Out-of-range saved values fall back to option 0, so a bad file cannot index past
            ' Opt2(2).
            If (j < 0) Or j > 2 Then j = 0
            Opt2(j).Checked = True
            j = ext.Poji(6)
            ' This value is limited to 0 or 1 and selects the first-line option in Opt3.
            If j <> 0 And j <> 1 Then j = 0
            Opt3(j).Checked = True
            ' Any nonzero Poji(7) selects Opt4(0); zero selects Opt4(1).
            If ext.Poji(7) <> 0 Then
                Opt4(0).Checked = True
            Else
                Opt4(1).Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows message 72 through MSG_DISP while the pointer is over the D-code button.
    ''' </summary>
    Private Sub DCode_READ_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DCode_READ.MouseMove
        Dim Msg_No As Short
        Msg_No = 72
        MSG_DISP(Msg_No)
    End Sub
    ''' <summary>
    ''' Asks for a folder and re-points each record's file to the same file name inside it. It then
    ''' offers to drop the records whose file is not there, and finally round-trips the parameters
    ''' through a temp file.
    ''' </summary>
    Private Sub lblFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFolder.Click
        Dim strTitle, folder As String
        Dim minbuf, initdir, sjisbuf As Byte()
        Dim krec As String
        Dim i As Integer
        Dim bSave() As Byte
        Dim kNET As String
        Dim SS As Integer
        Dim p() As Byte
        Dim p2, p3 As Integer
        Dim fd As String
        ReDim minbuf(260)
        ReDim initdir(260)
        ReDim sjisbuf(260)
        ReDim bSave(1000)
        'タイトルセット
        strTitle = ResourcesGetString(7930)
        ' The folder dialog takes Shift-JIS byte buffers, so the title and starting directory
        ' (GBR_DIR) are converted first and the chosen path converted back to Unicode.
        bSave = StrConvBytes(strTitle, ConvCode.SJIS)
        initdir = StrConvBytes(PathUtility.GBR_DIR, ConvCode.SJIS)
        minbuf(0) = 0
        Declare_Nclstd.COM_GetFolder(minbuf, initdir, sjisbuf(0), Handle.ToInt32, bSave, 4)
        folder = UpgradeUtility.StrConv(StringUtility.GetStr(sjisbuf), ConvCode.Unicode)
        ' An empty result means the dialog was cancelled, so nothing is changed.
        If folder.Length = 0 Then Exit Sub

        ' This local p shadows the form's p label array; p(i) = 1 flags record i as not found, and
        ' index 0 is unused because records start at 1.
        ReDim p(DISP_MAX)
        For i = 1 To DISP_MAX
            p(i) = 0
            If S_DT(i).FIL.Length > 0 Then
                kNET = folder & "\" & FileUtility.GetFileName(S_DT(i).FIL)
                ' Only records whose file exists in the new folder get the new path; missing ones
                ' keep their old path so their names can be listed.
                If FileUtility.GetFileExists(kNET) = True Then
                    S_DT(i).FIL = kNET
                Else
                    p(i) = 1
                End If
            End If
        Next i
        krec = ""
        For i = 1 To DISP_MAX
            If p(i) <> 0 Then
                krec = krec & FileUtility.GetFileName(S_DT(i).FIL) & " "
            End If
        Next i
        If krec <> "" Then
            krec = ResourcesGetString(7939) & vbCrLf & krec & vbCrLf & ResourcesGetString(7940)
            SS = MsgBox(krec, MsgBoxStyle.YesNo, ResourcesGetString(3723))
            ' Compacts the list in order by copying FIL, ZOKNM, NO and ZOK down over flagged
            ' records. Example with four records and record 2 missing: 3 moves to 2, 4 moves to 3,
            ' and DISP_MAX becomes 3. Answering No leaves all records and their old paths.
            If SS = MsgBoxResult.Yes Then
                p2 = 0
                For p3 = 1 To DISP_MAX
                    If p(p3) = 0 Then
                        p2 = p2 + 1
                        If p3 > p2 Then
                            S_DT(p2).FIL = S_DT(p3).FIL
                            S_DT(p2).ZOKNM = S_DT(p3).ZOKNM

                            S_DT(p2).NO = S_DT(p3).NO
                            S_DT(p2).ZOK = S_DT(p3).ZOK

                        End If
                    End If
                Next p3
                DISP_MAX = p2
            End If
        End If
        ' Writes the parameters to DUMMY.GIP in the temp folder and reads them straight back, so
        ' the data loaded by PARA_IN reflects the edited list.
        fd = PathUtility.TEMP_DIR & "DUMMY.GIP"
        Call PARA_OUT(1, fd)
        Call PARA_IN(1, fd)  '-------------------> ﾀﾝﾎﾟﾗｲﾝ分更新
    End Sub


    'レイヤーのミラー選択

    Private Sub MIR_JIKU_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIR_JIKU.SelectedIndexChanged
        ' Commits the axis picked in the popup combo to the record behind row Kix: index 0 clears
        ' it, 1 shows X, 2 shows Y.
        Dim ii As Integer
        ii = DISP_TOP + Kix + 1
        MR_SW(ii) = CByte(MIR_JIKU.SelectedIndex)
        If (MR_SW(ii) = 0) Then
            MIR_SW(Kix).Text = ""
            ' With no axis and a zero offset the row shows blanks for both.
            If (MR_XY(ii) = 0) Then
                MIR_XY(Kix).Text = ""
            End If
        ElseIf (MR_SW(ii) = 1) Then
            MIR_SW(Kix).Text = "X"
        Else
            MIR_SW(Kix).Text = "Y"
        End If
        If MR_SW(ii) = 0 Then GoTo MIR_JIKU_Change_Exit
        ' Choosing an axis while the offset is zero makes the offset label show "0" so the row
        ' reads as mirrored about 0.
        If MR_XY(ii) <> 0 Then GoTo MIR_JIKU_Change_Exit
        MIR_XY(Kix).Text = "0"
MIR_JIKU_Change_Exit:
        ' Hiding the combo and re-enabling V1 ends the edit begun by the MIR_SW click.
        MIR_JIKU.Visible = False
        V1.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the ten axis labels; ignores rows with no file. Otherwise it stores the row in
    ''' Kix, places the combo over the label and locks V1 so rows cannot shift under the open
    ''' editor.
    ''' </summary>
    Private Sub _MIR_SW_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MIR_SW_1.Click, _MIR_SW_0.Click, _MIR_SW_9.Click, _MIR_SW_8.Click, _MIR_SW_7.Click, _MIR_SW_6.Click, _MIR_SW_5.Click, _MIR_SW_4.Click, _MIR_SW_3.Click, _MIR_SW_2.Click
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of Label)(sender, MIR_SW)
        If S_DT(DISP_TOP + Index + 1).FIL.Length = 0 Then Exit Sub
        Kix = Index
        MIR_JIKU.Top = MIR_SW(Index).Top
        MIR_JIKU.Left = MIR_SW(Index).Left
        MIR_JIKU.Visible = True
        MIR_JIKU.Focus()
        V1.Enabled = False
    End Sub

    ''' <summary>
    ''' Shared by the ten offset labels. If Txt0 still holds text from another row it first commits
    ''' that value to row Kix, using the same rules as Enter or leaving the box. It then moves Txt0
    ''' onto the clicked row with its text selected.
    ''' </summary>
    Private Sub _MIR_XY_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MIR_XY_1.Click, _MIR_XY_0.Click, _MIR_XY_9.Click, _MIR_XY_8.Click, _MIR_XY_7.Click, _MIR_XY_6.Click, _MIR_XY_5.Click, _MIR_XY_4.Click, _MIR_XY_3.Click, _MIR_XY_2.Click
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of Label)(sender, MIR_XY)
        Dim ii As Integer
        If S_DT(DISP_TOP + Index + 1).FIL.Length = 0 Then Exit Sub
        If Txt0.Text <> "" Then
            ii = DISP_TOP + Kix + 1
            ' Val yields 0 for non-numeric text, so such input takes the zero-offset path.
            MR_XY(ii) = CSng(Val(Txt0.Text))
            If MR_XY(ii) = 0 Then
                If MIR_SW(Kix).Text = "" Then MIR_XY(Kix).Text = "" : GoTo exit_Txt0_Leave
                MIR_XY(Kix).Text = "0"
                GoTo exit_Txt0_Leave
            End If
            ' "0.0###" keeps at least one decimal and at most four, for example 2 shows as "2.0"
            ' and 0.12345 as "0.1235".
            MIR_XY(Kix).Text = Trim(Format(MR_XY(ii), "0.0###"))
            ' A nonzero offset on a row with no axis turns on the Y axis (MR_SW = 2) so the offset
            ' takes effect.
            If MR_SW(ii) <> 0 Then GoTo exit_Txt0_Leave
            MR_SW(ii) = 2
            MIR_SW(Kix).Text = "Y"
        End If
exit_Txt0_Leave:
        ' Kix is changed only after the earlier row is committed, because the commit above still
        ' needs the old row index.
        Kix = Index
        Txt0.Text = MIR_XY(Kix).Text
        Txt0.Top = MIR_XY(Index).Top
        Txt0.Left = MIR_XY(Index).Left
        Txt0.Visible = True
        Txt0.SelectionStart = 0
        Txt0.SelectionLength = Txt0.Text.Length
        Txt0.Focus()
        V1.Enabled = False
    End Sub

    'ミラー数値

    Private Sub Txt0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt0.KeyPress
        ' Enter commits the typed offset to row Kix; any other key goes through MOJI_CHECK in mode
        ' 2 and is discarded when it comes back negative.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ii As Integer
        If KeyAscii <> 13 Then GoTo NEXT_END_KEY
        ii = DISP_TOP + Kix + 1
        MR_XY(ii) = CSng(Val(Txt0.Text))
        If MR_XY(ii) = 0 Then
            If MIR_SW(Kix).Text = "" Then MIR_XY(Kix).Text = "" : GoTo exit_Txt0_Leave
            MIR_XY(Kix).Text = "0"
            GoTo exit_Txt0_Leave
        End If
        MIR_XY(Kix).Text = Trim(Format(MR_XY(ii), "0.0###"))
        If MR_SW(ii) <> 0 Then GoTo exit_Txt0_Leave
        MR_SW(ii) = 2
        MIR_SW(Kix).Text = "Y"
exit_Txt0_Leave:
        ' Hiding and emptying Txt0 here makes the Leave handler that follows return early, so the
        ' value is not committed twice.
        Txt0.Visible = False
        Txt0.Text = ""
        V1.Enabled = True
        Exit Sub
NEXT_END_KEY:
        Dim chkMode As Short = 2
        Call MOJI_CHECK(KeyAscii, chkMode)
        If chkMode < 0 Then KeyAscii = 0 : e.Handled = True
    End Sub

    ''' <summary>
    ''' Commits the offset when focus leaves Txt0 by other means than Enter. A hidden box or blank
    ''' text only hides the editor, leaving MR_XY and MR_SW unchanged.
    ''' </summary>
    Private Sub Txt0_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt0.Leave
        Dim ii As Integer
        If Txt0.Visible = False Or Trim(Txt0.Text) = "" Then
            Txt0.Visible = False
            Exit Sub
        End If
        ii = DISP_TOP + Kix + 1
        MR_XY(ii) = CSng(Val(Txt0.Text))
        If MR_XY(ii) = 0 Then
            If MIR_SW(Kix).Text = "" Then MIR_XY(Kix).Text = "" : GoTo exit_Txt0_Leave
            MIR_XY(Kix).Text = "0"
            GoTo exit_Txt0_Leave
        End If
        MIR_XY(Kix).Text = Trim(Format(MR_XY(ii), "0.0###"))
        If MR_SW(ii) <> 0 Then GoTo exit_Txt0_Leave
        MR_SW(ii) = 2
        MIR_SW(Kix).Text = "Y"
exit_Txt0_Leave:
        Txt0.Text = ""
        Txt0.Visible = False
        V1.Enabled = True
    End Sub

    ''' <summary>
    ''' Splits buffered Gerber text into one record per call and returns the record in rec with its
    ''' type in Kind. The return value is 1 when a record is returned and more text remains
    ''' buffered, and 0 when the record emptied the buffer. It is -1 when the text is incomplete and
    ''' more input is needed, -2 when the data was discarded, and -10 on a runtime error.
    ''' </summary>
    Private Function GBEdit(ByRef rec As String, ByRef Kind As Integer) As Integer
        On Error GoTo ByLevel
        Dim p1, p2 As Integer
        Dim p0 As Integer
        Dim p3 As Single
        p0 = 0
        ' After a call that returned 1, the next call does not append rec; it just keeps splitting
        ' what is already in GBData.
        If (bm > 0) Then
            bm = 0
        Else
            GBData = GBData & rec
            bm = 0
            bn = 1
            bo = 0
        End If
        ' Each pass finds the next "%" and "*" from position bn. A "%" that comes before any "*",
        ' or a block still open (bo = 1), is handled as a parameter block; otherwise the text is
        ' handled as a plain command.
        Do While 1
            p1 = InStr(bn, GBData, "%")
            p2 = InStr(bn, GBData, "*")
            If (bo = 1 Or (p1 > 0 And (p1 < p2 Or p2 = 0))) Then
                If (bo = 0) Then
                    p2 = InStr(p1 + 1, GBData, "%")
                    ' With no closing "%" yet, it returns -1 after dropping the text already
                    ' consumed, so the next appended chunk can complete the block.
                    If (p2 = 0) Then
                        bm = -1
                        If (bn > 1) Then
                            GBData = VB.Right(GBData, Len(GBData) - bn + 1)
                            bn = 1
                        End If
                        GoTo GBEditExit
                    End If
                    bn = p1 + 1
                    p2 = InStr(bn, GBData, "%")
                    rec = Mid(GBData, p1 + 1, p2 - p1 - 1)
                Else
                    p2 = InStr(bn, GBData, EOB)
                    rec = Mid(GBData, bn, p2 - bn)
                    bo = 0
                End If
                ' The two letters after "%" choose Kind: FS=1, AD=2, AM=3, OF=4, SF=5, MO=6, LP=7,
                ' MI=8, SR=9, LN=10, and any other code -2.
                If (InStr(rec, "FS") = 1) Then
                    Kind = 1
                ElseIf (InStr(rec, "AD") = 1) Then
                    Kind = 2
                ElseIf (InStr(rec, "AM") = 1) Then
                    Kind = 3
                ElseIf (InStr(rec, "OF") = 1) Then
                    Kind = 4
                ElseIf (InStr(rec, "SF") = 1) Then
                    Kind = 5
                ElseIf (InStr(rec, "MO") = 1) Then
                    Kind = 6
                ElseIf (InStr(rec, "LP") = 1) Then
                    Kind = 7
                ElseIf (InStr(rec, "MI") = 1) Then
                    Kind = 8
                ElseIf (InStr(rec, "SR") = 1) Then
                    Kind = 9
                ElseIf (InStr(rec, "LN") = 1) Then
                    Kind = 10
                Else
                    Kind = -2
                End If
                ' Every kind except AM returns only the text up to the first "*", without the "%".
                ' If more EOB text follows, bo stays 1 so the rest of the same "%" block is read
                ' on the next pass.
                If (Kind <> 3) Then
                    p2 = InStr(bn, GBData, "*")
                    rec = Mid(GBData, bn, p2 - bn)
                    If (InStr(p2 + 1, GBData, EOB) > 0) Then
                        bo = 1
                        bn = p2 + 1
                        GBData = VB.Right(GBData, Len(GBData) - bn + 1)
                        ' A "%" right after the "*" closes the block, so it is dropped and bo is
                        ' cleared.
                        If (VB.Left(GBData, 1) = "%" AndAlso bo = 1) Then
                            GBData = VB.Right(GBData, Len(GBData) - 1)
                            bo = 0
                        End If
                        bn = 1
                        ' A block of unknown kind (-2) is not returned; Kind is reset to 0 and the
                        ' loop reads on.
                        If (Kind >= 0) Then GoTo GBEditRest
                        Kind = 0
                        Continue Do
                    Else
                        bn = InStr(bn, GBData, "%")
                    End If
GBEditRest:
                    ' Returns 1 while text remains past bn; otherwise the buffer is cleared and 0
                    ' is returned.
                    If (bn < Len(GBData)) Then
                        bm = 1
                    Else
                        bn = 1
                        GBData = ""
                        bm = 0
                    End If
                Else
                    ' An AM block is returned whole, cut after its last EOB, because the macro
                    ' body spans several "*" commands.
                    p2 = InStrRev(rec, EOB)
                    rec = Mid(rec, 1, p2)
                    bn = 1
                    GBData = ""
                    bm = 0
                End If
                GoTo GBEditExit
            Else
                Kind = 0
                ' A "%" after the first "*": everything before the "%" is returned as one record
                ' and the block is left buffered for the next call.
                If (p1 > p2) Then
                    rec = VB.Left(GBData, p1 - 1)
                    GBData = VB.Right(GBData, Len(GBData) - p1 + 1)
                    bm = 1
                    bn = 1
                    GoTo GBEditExit
                ElseIf (p1 > 0) Then
                    p3 = InStrRev(GBData, EOB)
                    If (p3 = 0 Or p3 < Len(GBData)) Then
                        bm = -1
                        If (bn > 1) Then
                            GBData = VB.Right(GBData, Len(GBData) - bn + 1)
                            bn = 1
                        End If
                        GoTo GBEditExit
                    End If
                    GoTo GBEditEnd
                ElseIf (p2 > 0) Then
                    ' This tests rec as passed in, not the buffer; a G04 record clears the buffer
                    ' and returns -2.
                    If (InStr(rec, "G04") > 0) Then
                        If (bm = 1) Then
                            bm = 0
                            Continue Do
                        Else
                            bm = -2
                            GBData = ""
                            bn = 1
                            GoTo GBEditExit
                        End If
                    Else
                        ' A plain command is returned with its closing "*". For example,
                        ' "X100Y200D01*X300D02*" returns "X100Y200D01*" with 1, then "X300D02*"
                        ' with 0 on the next call.
                        rec = VB.Left(GBData, p2)
                        GBData = VB.Right(GBData, Len(GBData) - p2)
                        If (Len(GBData) > 0) Then
                            bm = 1
                        Else
                            bm = 0
                        End If
                    End If
                Else
                    ' Text with neither "%" nor "*" stays buffered and -1 asks for more input.
                    bm = -1
                End If
                bn = 1
                GoTo GBEditExit
            End If
        Loop
        bm = -2
        GBData = ""
        bn = 1
        GoTo GBEditExit
GBEditEnd:
        GBData = ""
        bn = 1
GBEditExit:
        GBEdit = bm
        Exit Function
ByLevel:
        GBEdit = -10
    End Function


End Class
