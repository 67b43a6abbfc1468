' Input handlers for the Print_Proc form. The scroll handlers fill fixed rows of labels from
' HoleSetTbl. Each one records in HoleList the table index behind each visible row, so the
' double-click and comment KeyUp handlers write back to the right entry. The layer-search handlers
' float the SOUNM combo box over a clicked SLayerList row and copy the chosen layer into the
' WS_NO, WS_NM and WS_ZOK slots of drawing TNO. Timer1 runs the form's staged start-up through
' TIM_SW. Other handlers swap or preset per-drawing settings, and many of them set UpFlg = True to
' mark the print setup as changed.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DataSetLibrary.FilePackage
Imports Common
Imports System.Math

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

#Region "   INPUT"

    '-----------------------------------------------------------------------
    '   V0_Change(newScrollValue)
    '   Vバーチェンジ
    '-----------------------------------------------------------------------
    Private Sub V0_Change(ByVal newScrollValue As Integer)
        Dim i, j, BFH As Short

        ' While V01_SKIP_SW is 1 the scroll event is ignored, so code can move the scroll bar
        ' without refilling the rows.
        If V01_SKIP_SW = 1 Then Exit Sub

        Diagnostics.Trace.WriteLine("newScrollValue = " & newScrollValue)

        'BORDERパネルについていたBOARDER の解除
        For BFH = 0 To 4
            ' Removes the highlight border from all five image panels before the rows are
            ' refilled.
            IM(BFH).BorderStyle = BorderStyle.None
        Next

        M0_POS(0) = -1
        ' j counts table entries that pass the thread filter, starting at 1. The scroll value is
        ' compared with j, not with the table index BFH.
        j = 1           'j = HOLEのKOU

        i = 0
        Dim thr As Short = 0

        ' Clears all part panels first. A row whose entry has no board-part link keeps an empty
        ' panel rather than a stale one.
        CurrentIMPanel_Clear()

        ' HoleSetTbl(0).DCD holds the entry count, so real entries run from 1 to DCD.
        For BFH = 1 To HoleSetTbl(0).DCD
            ' Keeps only entries whose ft pair equals the HoleThr column for the selected ThrList
            ' item. Selected index 0 uses column 1.
            If HoleThr(0, ThrList.SelectedIndex + 1) = HoleSetTbl(BFH).ft(0) And HoleThr(1, ThrList.SelectedIndex + 1) = HoleSetTbl(BFH).ft(1) Then
                ' Compares against the immediately preceding table entry, whether or not that
                ' entry passed the filter. Three consecutive entries of equal size show as 0.8,
                ' 0.8(1), 0.8(2).
                If BFH > 1 And HoleSetTbl(BFH).Size(0) = HoleSetTbl(BFH - 1).Size(0) And HoleSetTbl(BFH).Size(1) = HoleSetTbl(BFH - 1).Size(1) Then
                    thr += 1
                Else
                    thr = 0
                End If
                ' Shows a window of five matches. With newScrollValue = 3, matches 3 to 7 fill
                ' rows 0 to 4.
                If j >= newScrollValue And j < newScrollValue + 5 Then
                    ' Row-to-table map, used later by KEI0_DoubleClick and _Comment2_0_Keyup.
                    HoleList(i) = BFH
                    KEI0(i).Text = GDS(HoleSetTbl(BFH).Size(0))
                    ' A non-zero second size gives a two-dimension label such as "1.0X2.0".
                    ' Otherwise only the first size is shown.
                    If HoleSetTbl(BFH).Size(1) <> 0 Then
                        KEI0(i).Text = KEI0(i).Text & "X" & GDS(HoleSetTbl(BFH).Size(1))
                    End If
                    ' flg = 1 shows the row white (selected). Any other value shows it light gray.
                    ' The double-click handlers toggle between these same two colours.
                    If HoleSetTbl(BFH).flg = 1 Then
                        KEI0(i).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    Else
                        KEI0(i).BackColor = ColorTranslator.FromOle(&HE0E0E0)
                    End If

                    If thr > 0 Then
                        KEI0(i).Text = KEI0(i).Text & "(" & thr & ")"
                    End If

                    SUU0(i).Text = HoleSetTbl(BFH).CNT

                    ' A part panel is built only when the entry is linked to a board-part index
                    ' greater than zero.
                    If DCD_to_BP(BFH) > 0 Then
                        CurrentIMPanel(i) = New CurrentItem(i, DCD_to_BP(BFH))
                    End If
                    IM(i).Refresh()

                    ' Shows the match ordinal j, not the table index.
                    N0(i).Text = j
                    ' NTH is visible only for entries whose Thr value is 1.
                    If HoleSetTbl(BFH).Thr = 1 Then
                        NTH(i).Visible = True
                    Else
                        NTH(i).Visible = False
                    End If

                    ' The comment is keyed by BFH, the row's table index.
                    ' _Comment2_0_Keyup writes it back to the same index.
                    Comment66(i).Text = HoleSetTbl(BFH).Comnt

                    i = i + 1
                End If
                j = j + 1
            End If
        Next

    End Sub

    '-----------------------------------------------------------------------
    '   V2_Change()
    '   Vバーチェンジ
    '-----------------------------------------------------------------------
    Private Sub v2_Change(ByVal newScrollValue As Integer)
        Dim X As Single
        Dim S As Short
        Dim BFH As Short
        Dim j As Integer
        ' Static, but it is overwritten with the scroll value on every call, so it carries nothing
        ' between calls.
        Static fx As Short = 0

        fx = newScrollValue

        ' X is the horizontal position passed to DISP_MARK. It starts at 151 and advances 302 per
        ' filled row.
        X = 151
        j = 1           'j = HOLEのKOU
        S = 0
        Dim thr As Short = 0

        For BFH = 1 To HoleSetTbl(0).DCD
            ' When wx(10) is 8, entries are filtered by the selected thread pair and get
            ' duplicate-size suffixes. Otherwise every entry counts, and j always equals BFH.
            If wx(10) = 8 Then
                'QBColor(0) = 黒   QBColor(8) = 濃い灰色 
                If HoleThr(0, ThrList.SelectedIndex + 1) = HoleSetTbl(BFH).ft(0) And HoleThr(1, ThrList.SelectedIndex + 1) = HoleSetTbl(BFH).ft(1) Then
                    If BFH > 1 And HoleSetTbl(BFH).Size(0) = HoleSetTbl(BFH - 1).Size(0) And HoleSetTbl(BFH).Size(1) = HoleSetTbl(BFH - 1).Size(1) Then
                        thr += 1
                    Else
                        thr = 0
                    End If
                    ' The strict comparisons show matches fx+1 to fx+7, one per row of the seven
                    ' KEI labels. fx = 0 shows matches 1 to 7.
                    If j > fx And j < fx + 8 Then
                        HoleList(S) = BFH
                        KEI(S).Text = GDS(HoleSetTbl(BFH).Size(0))
                        If HoleSetTbl(BFH).Size(1) <> 0 Then
                            KEI(S).Text = KEI(S).Text & "X" & GDS(HoleSetTbl(BFH).Size(1))
                        End If

                        If thr > 0 Then
                            KEI(S).Text = KEI(S).Text & "(" & thr & ")"
                        End If

                        SUU(S).Text = HoleSetTbl(BFH).CNT
                        If HoleSetTbl(BFH).flg = 1 Then
                            KEI(S).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                        Else
                            KEI(S).BackColor = ColorTranslator.FromOle(&HE0E0E0)
                        End If
                        MARKAB(S).Visible = True
                        ' MTYP is indexed by the match ordinal j. Type 1 gives "A", 2 gives "B",
                        ' and so on.
                        MARKAB(S).Text = Chr(MTYP(j) + 64)

                        If HoleSetTbl(BFH).Thr = 1 Then
                            NTHM(S).Visible = True
                        Else
                            NTHM(S).Visible = False
                        End If

                        ' Keyed by BFH, the row's table index. _Comment_0_Keyup writes the text
                        ' back to that same index.
                        Comment6(S).Text = HoleSetTbl(BFH).Comnt

                        X = X + 302
                        S = S + 1
                    End If
                    j = j + 1
                End If
            Else
                ' The same seven-row window as the filtered branch, but without the thread filter
                ' or the "(n)" suffix.
                If j > fx And j < fx + 8 Then
                    HoleList(S) = BFH
                    KEI(S).Text = GDS(HoleSetTbl(BFH).Size(0))
                    If HoleSetTbl(BFH).Size(1) <> 0 Then
                        KEI(S).Text = KEI(S).Text & "X" & GDS(HoleSetTbl(BFH).Size(1))
                    End If
                    SUU(S).Text = HoleSetTbl(BFH).CNT
                    If HoleSetTbl(BFH).flg = 1 Then
                        KEI(S).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    Else
                        KEI(S).BackColor = ColorTranslator.FromOle(&HE0E0E0)
                    End If
                    ' Draws the mark type for this row in black (QBColor(0)) at the current X.
                    DISP_MARK(215, X, 180, MTYP(j), QBColor(0))

                    If HoleSetTbl(BFH).Thr = 1 Then
                        NTHM(S).Visible = True
                    Else
                        NTHM(S).Visible = False
                    End If

                    X = X + 302
                    S = S + 1
                End If
                j = j + 1
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------
    '   V3_Change()
    '   Vバーチェンジ
    '-----------------------------------------------------------------------
    Private Sub V3_Change(ByVal newScrollValue As Integer)
        Dim i, col As Short
        Dim X As Single

        X = 260
        ' Reads the colour entry for the scroll position and steps X through eight columns of 400
        ' units.
        col = M_COL(newScrollValue)
        For i = 1 To 8
            X = X + 400
        Next
    End Sub
    '-----------------------------------------------------------------------
    '   cmbHTbl_SelectedIndexChanged(eventSender,eventArgs)
    '   孔位置テーブル選択
    '-----------------------------------------------------------------------
    Private Sub cmbHTbl_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbHTbl.SelectedIndexChanged
        ' Ignores selection changes raised while the form is being initialised.
        If IsInitialize = True Then Exit Sub
        ' Resets the stored XY coordinates before DispLayout redraws with the newly chosen
        ' hole-position table.
        XYset = 0       'XY座標クリア
        Call DispLayout()

        UpFlg = True
    End Sub

    '-----------------------------------------------------------------------
    '   KEI_DoubleClick(eventSender,eventArgs)
    '   穴寸法表示部分のダブルクリックイベント
    '-----------------------------------------------------------------------
    Private Sub KEI_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _KEI_6.DoubleClick, _KEI_5.DoubleClick, _KEI_4.DoubleClick, _KEI_3.DoubleClick, _KEI_2.DoubleClick, _KEI_1.DoubleClick, _KEI_0.DoubleClick

        ' GetSelectedIndex finds which KEI label raised the event. HoleList then turns that row
        ' into a table index.
        Dim index As Integer = GetSelectedIndex(eventSender, KEI)
        Dim Index2 As Integer = index
        ' HoleList holds the indexes written by whichever scroll fill ran last.
        Dim BFH As Integer = HoleList(Index2)

        ' Entries with a count of zero cannot be toggled. They keep their current flag and colour.
        If HoleSetTbl(BFH).CNT > 0 Then
            If HoleSetTbl(BFH).flg = 1 Then
                HoleSetTbl(BFH).flg = 0
                KEI(Index2).BackColor = ColorTranslator.FromOle(&HE0E0E0)
            Else
                HoleSetTbl(BFH).flg = 1
                KEI(Index2).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as KEI_DoubleClick, for the five-row KEI0 panel filled by V0_Change.
    ''' </summary>
    Private Sub KEI0_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _KEI0_4.DoubleClick, _KEI0_3.DoubleClick, _KEI0_2.DoubleClick, _KEI0_1.DoubleClick, _KEI0_0.DoubleClick

        Dim index As Integer = GetSelectedIndex(eventSender, KEI0)
        Dim Index2 As Short = index
        Dim BFH As Short = HoleList(Index2)

        If HoleSetTbl(BFH).CNT > 0 Then
            If HoleSetTbl(BFH).flg = 1 Then
                HoleSetTbl(BFH).flg = 0
                KEI0(Index2).BackColor = ColorTranslator.FromOle(&HE0E0E0)
            Else
                HoleSetTbl(BFH).flg = 1
                KEI0(Index2).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------
    '   SLayerList_MouseClick(eventSender,eventArgs)
    '   ﾚｲﾔｻｰﾁﾘｽﾄ
    '-----------------------------------------------------------------------
    Private Sub SLayerList_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SLayerList.MouseClick
        If SLayerList.SelectedItems.Count = 0 Then Exit Sub
        ' Remembers the clicked row (0-based) for SOUNM_SelectedIndexChanged, which writes that
        ' row's layer.
        SLLNO = SLayerList.SelectedItems(0).Index

        ' Places SOUNM over the second column of the clicked row: list position, plus the item's
        ' offset inside the list, plus the width of the first column.
        SOUNM.Location = SLayerList.Location
        SOUNM.Left += SLayerList.SelectedItems(0).Position.X
        SOUNM.Top += SLayerList.SelectedItems(0).Position.Y
        SOUNM.Left += SLayerList.Columns(0).Width

        SOUNM.Visible = True

    End Sub

    '-----------------------------------------------------------------------
    '   SOUNM_KeyPress(eventSender,eventArgs)
    '   ﾚｲﾔｻｰﾁ名のｷｰﾌﾟﾚｽ（とりあえず)
    '-----------------------------------------------------------------------
    Private Sub SOUNM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SOUNM.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim BFH, BFH1 As Short
        Dim KBN, KBN_N As Short
        Dim STR As String
        ' Codes 46 ('.'), 8 (backspace), 16 and digits 48 to 57 return without setting Handled, so
        ' the box accepts them. Case Else discards every other key except Enter.
        Select Case KeyAscii

            Case 46
                Exit Sub
            Case 8
                Exit Sub
            Case 16
                Exit Sub
            Case 48 To 57
                Exit Sub
            Case 13
                ' Enter on blank text just closes the box.
                If Trim(SOUNM.Text) = "" Then
                    SOUNM.Visible = False
                    Exit Sub
                End If

                '符号の更新
                BFH = InStr(1, SOUNM.Text, ":")
                If BFH <= 4 Then
                    '数字のみ抽出
                    If BFH > 1 Then
                        SOUNM.Text = Strings.Left(SOUNM.Text, BFH - 1)
                    End If
                    '整数のみの指定
                    If SOUNM.Text.Length > 3 And InStr(1, SOUNM.Text, ":") < 2 Then
                        GoTo ERR1
                    End If
                    KBN_N = Val(SOUNM.Text)
                    ' The number must pass the Range check from 1 to 255 before the item list is
                    ' searched.
                    If Range(KBN_N, 1, 255) = False Then
                        GoTo ERR1
                    End If
                    '入力されたＫＢＮが記憶中の場所数に対する範囲内である場合は
                    '10/30レイヤー分のみ指定可能に
                    For BFH = 0 To SOUNM.Items.Count - 1
                        STR = VB6.GetItemString(SOUNM, BFH)
                        BFH1 = InStr(1, STR, ":")
                        If BFH1 < 2 Then
                            KBN = Val(STR)
                        Else
                            KBN = Val(Strings.Left(STR, BFH1 - 1))
                        End If
                        If KBN_N = KBN Then
                            SOUNM.Text = STR
                            ' Runs the selection handler directly so the layer row is written as
                            ' if the item had been picked from the list.
                            Call SOUNM_SelectedIndexChanged(SOUNM, New System.EventArgs())
                            Exit Sub
                        End If
                    Next

                    ' No item carries the typed number. A message is shown and focus returns to
                    ' the box for another try.
                    MsgBox(ResourcesGetString(4741), , ResourcesGetString(1562))
                    Application.DoEvents()
                    SOUNM.Focus()
                    Exit Sub
                End If
            Case Else
                eventArgs.Handled = True

                Exit Sub
        End Select


' Shared error exit for malformed or out-of-range numbers. Focus is put back on SOUNM.
ERR1:
        MsgBox(ResourcesGetString(4557), , ResourcesGetString(1562))
        Application.DoEvents()
        SOUNM.Focus()
        Exit Sub

    End Sub

    '-----------------------------------------------------------------------
    '   SOUNM_SelectedIndexChanged(eventSender,eventArgs)
    '   ﾚｲﾔｻｰﾁ名の選択：SLayerListの行SLLNOと図面TNOのレイヤ(WS_NO/WS_NM/WS_ZOK)に入れる
    '-----------------------------------------------------------------------
    Private Sub SOUNM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SOUNM.SelectedIndexChanged
        Dim i As Integer
        ' Returns when nothing is selected or SLLNO is outside the list.
        If SOUNM.SelectedIndex < 0 Or SLLNO < 0 Or SLLNO >= SLayerList.Items.Count Then Exit Sub
        If SOUNM.SelectedItem.ToString = ResourcesGetString(4523) Then '-- 削除 --
            '最後の空行は残す
            If SLLNO < SLayerList.Items.Count - 1 Then
                SLayerList.Items(SLLNO).Remove()
                ' WS arrays are 1-based, so list row SLLNO is slot SLLNO+1. The loop shifts the
                ' later slots down by one to close the gap. Deleting row 1 moves slot 3 into slot
                ' 2, and so on.
                For i = SLLNO + 1 To 39
                    WS_NO(i, TNO) = WS_NO(i + 1, TNO)
                    WS_NM(i, TNO) = WS_NM(i + 1, TNO)
                    WS_ZOK(i, TNO) = WS_ZOK(i + 1, TNO)
                Next i
                ' Clears slot 40, which the shift has already copied into slot 39.
                WS_NO(40, TNO) = 0
                WS_NM(40, TNO) = CStr(0)
                WS_ZOK(40, TNO) = 0
            End If
        Else
            ' Slots run from 1 to 40, so rows 0 to 39 are the only ones that can hold a layer.
            If SLLNO >= 40 Then
                Beep()
                MsgBox(ResourcesGetString(4570))
                SOUNM.Visible = False
                Exit Sub
            End If
            ' The combo items must be in the same order as LayerTotalList, because the selected
            ' index is used directly as a position in it.
            SLayerList.Items(SLLNO).Text = CStr(LayerTotalList.ElementAt(SOUNM.SelectedIndex).Key)
            SLayerList.Items(SLLNO).SubItems(1).Text = LayerTotalList.ElementAt(SOUNM.SelectedIndex).Value
            WS_NO(SLLNO + 1, TNO) = LayerTotalList.ElementAt(SOUNM.SelectedIndex).Key
            WS_NM(SLLNO + 1, TNO) = LayerTotalList.ElementAt(SOUNM.SelectedIndex).Value
            ' WS_ZOK is looked up from the layer name just stored, through the data set's
            ' attribute table.
            WS_ZOK(SLLNO + 1, TNO) = DataSetLibrary.DataSet.Instance.Atr.GetLayerZnoFromName(WS_NM(SLLNO + 1, TNO))
            '空行を選んだ時は次の空行を足す
            If SLLNO = SLayerList.Items.Count - 1 Then
                ' Filling the trailing blank row appends a new blank row, so one free row always
                ' stays at the end.
                SLayerList.Items.Add("").SubItems.Add("")
            End If
        End If
        ' The count leaves out the trailing blank row.
        WSCnt(TNO) = SLayerList.Items.Count - 1
        UpFlg = True
        SOUNM.Visible = False
    End Sub

    '-----------------------------------------------------------------------
    '   PMark_Fname_MouseDown(eventSender,eventArgs)
    '   部品実装データFile入力
    '-----------------------------------------------------------------------
    Private Sub PMark_Fname_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PMark_Fname.MouseDown

        ' MouseButtons.Left is &H100000 and Right is &H200000, so this division gives 1 for the
        ' left button and 2 for the right.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim FileNM As String
        Dim BP_N As Integer
        Dim BFH As Integer
        Dim cdlg As OpenFileDialogEX = New OpenFileDialogEX


        ' Any runtime error below jumps to ExitSub, whose Resume Next carries on at the statement
        ' after the one that failed.
        On Error GoTo ExitSub

        ' A right click resets the file to MASTER_F_PASS without opening a dialog, unless that
        ' file is already shown (compared ignoring case).
        If Button = 2 Then
            FileNM = Trim(PMark_Fname.Text)
            If UCase(FileNM) = UCase(MASTER_F_PASS) Then Exit Sub
            cdlg.FileName = MASTER_F_PASS
        Else
            With cdlg
                .FileName = ""
                .DefaultExt = "CIX"
                .Filter = ResourcesGetFilter(6174)
                .FileName = ""

                .CheckPathExists = True
                .CheckFileExists = True
                .Multiselect = False
                .ReadOnlyChecked = True
                .InitialDirectory = PCB_DIR
                .Title = ResourcesGetString(2270)

                .ShowDialog()
                If .FileName = "" Then

                    Exit Sub
                End If
            End With

            ' The path is upper-cased, so the extension check matches "cix" as well as "CIX".
            FileNM = UCase(cdlg.FileName)
            'セキュリティチェック
            If Strings.Right(FileNM, 3) <> "CIX" Then
                MsgBox(ResourcesGetString(4710), , ResourcesGetString(1562))

                Exit Sub
            End If

            ' The file must pass CheckBoardType before its board data is checked.
            If CheckBoardType(FileNM) = False Then
                MsgBox(MakeBTMessage(3), MsgBoxStyle.Exclamation, ResourcesGetString(9607))
                Exit Sub
            End If

            '基板データの存在チェック
            BP_N = BP_TBL_Check(FileNM)
            If BP_N < 0 Then
                MsgBox(ResourcesGetString(2342), , ResourcesGetString(1562))

                Exit Sub
            ElseIf BP_N = 0 Then
                MsgBox(ResourcesGetString(7297), , ResourcesGetString(1562))

                Exit Sub
            End If
        End If

        ' Both branches reach this point with the chosen path in cdlg.FileName.
        Me.PMark_Fname.Text = cdlg.FileName
        Hole_Parts_NM = cdlg.FileName

        '基板座標
        BP_TBL_SET()

        ' Drops every hole-to-part link and clears the five image panels, so no row keeps a part
        ' from the previous file.
        For BFH = 1 To HoleSetTbl(0).DCD
            DCD_to_BP(BFH) = 0
        Next

        For BFH = 0 To 4
            IM(BFH).Image = Nothing
        Next
        MARK_BH_VISIBLE()

        M_SYU(0).Enabled = True
        ' Enables the board-part mark button and runs its click handler to switch the display to
        ' that mode.
        Call M_SYU_Click(_M_SYU_0, New System.EventArgs())
        Exit Sub
ExitSub:
        Resume Next
    End Sub

#End Region
#Region "   Timer"
    '-----------------------------------------------------------------------
    '   Timer1_Tick(sender,e)
    '   Timer 1
    '-----------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped on entry. Only the TIM_SW = 0 path starts it again, so each later
        ' stage runs once.
        Timer1.Enabled = False

        ' Stage 1 only sets box(2) to its second entry and shows BAIR(1) in BAIRT.
        If TIM_SW = 1 Then
            box(2).SelectedIndex = 1
            BAIRT.Text = BAIR(1)
            Exit Sub
        End If

        ' Stage 0 is the first tick, where the hole data and display are set up after the form has
        ' appeared.
        If TIM_SW = 0 Then
            MENU_code = 9
            ' When wx(10) is 8, the first HoleThr pair sets the range and the table is built in
            ' thread mode (second argument 1). Otherwise FR_TO is used with mode 0.
            If wx(10) = 8 Then
                wx(22) = HoleThr(0, 1)
                wy(22) = HoleThr(1, 1)
                Call HOLE_DATA_TBL_SET(0, 1)        'HOLEデータシフト
            Else
                wx(22) = FR_TO(0)
                wy(22) = FR_TO(1)
                Call HOLE_DATA_TBL_SET(0, 0)        'HOLEデータシフト
            End If

            ' MTYP and MCOL are sized from the rebuilt entry count, with seven spare slots.
            ReDim MTYP(HoleSetTbl(0).DCD + 7)
            ReDim MCOL(HoleSetTbl(0).DCD + 7)
            ' A table with no entries closes the form after the message.
            If HoleSetTbl(0).DCD = 0 Then
                MsgBox(ResourcesGetString(7311))
                Me.Close()
                Exit Sub
            End If

            'データ読み込み
            ParaRead(ChangeExtention(B_FILE_NAME, "HPR"), 1)
            '可変ブランクも除く（目胴）
            If License.MODELNO = 0 Then
                MARK_SW = 0
            End If

            Call BP_TBL_SET()
            ' Board-part marks are used only when the board table has entries and MARK_SW is 0.
            ' Otherwise the form switches to plain marks with MARK_SW = 1, and each mode
            ' highlights its own M_SYU button.
            If BP_TBL(0) > 0 And MARK_SW = 0 Then
                MARK_BH_VISIBLE()
                M_SYU(0).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            Else
                RND_F.Width = 3285
                MARK_VISIBLE()
                MARK_SW = 1
                M_SYU(1).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            End If

            ' Centres the form vertically on MIRACLE_1. A top of 100, a parent height of 800 and a
            ' form height of 600 give 100 + (800 - 600) / 2 = 200.
            Me.Top = MIRACLE_1.Top + (MIRACLE_1.Height - Me.Height) / 2
            If BP_TBL(0) = 0 Then
                M_SYU(0).Enabled = False
            End If

            If MARK_SW = 0 Then
                Call MARK_BH_PARA_GET()
            End If
            Call HOLE_TBL_LABEL_SET()
            ' Moves to stage 2 and restarts the timer at 500 ms.
            Timer1.Interval = 500
            TIM_SW = 2

            Call DispLayout()
            Timer1.Enabled = True
            Exit Sub
        ElseIf TIM_SW = 2 Then
            ' Stage 2 lets pending paint messages run, then brings the form forward by its title.
            Application.DoEvents()

            Dim Title As String = Me.Text
            AppActivate(Title)
        End If

        ' Leaves TIM_SW at 1 with the timer stopped. Clearing UpFlg keeps the start-up changes
        ' from counting as user edits.
        TIM_SW = 1
        Timer1.Interval = 300
        UpFlg = False
    End Sub

#End Region
#Region "   マークタイプ表示"

    ''' <summary>
    ''' Only types 1 to 52 give a code. Types 1 to 26 map to "A" to "Z" (typ + 64), and types 27 to
    ''' 52 map to "a" to "z" (typ + 70). For example, 27 gives Chr(97), which is "a".
    ''' </summary>
    Public Sub DISP_MARK(ByVal X As Single, ByVal Y As Single, ByVal R As Single, ByVal typ As Integer, ByVal col As Long)
        Dim Mark_code As String

        If typ > 52 Then Exit Sub
        If typ < 27 Then
            Mark_code = Chr(typ + 64)
        Else
            Mark_code = Chr(typ + 70)
        End If

        MARK.ForeColor = ColorTranslator.FromOle(0)
    End Sub

#End Region
#Region "   穴割 コードテキストキープレス"

    '-----------------------------------------------------------------------
    '   LOFX_KeyPress(eventSender,eventArgs)
    '-----------------------------------------------------------------------
    Private Sub LOFX_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles LOFX.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)

        Select Case KeyAscii
            ' Enter moves focus from the X field to the Y field. Handled stops the key from being
            ' processed further.
            Case 13
                LOFY.Focus()
                eventArgs.Handled = True
        End Select
    End Sub

    '-----------------------------------------------------------------------
    '   LOFY_KeyPress(eventSender,eventArgs)
    '-----------------------------------------------------------------------
    Private Sub LOFY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles LOFY.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)

        Select Case KeyAscii
            ' Enter moves focus back from Y to X, so the two fields alternate.
            Case 13
                LOFX.Focus()
                eventArgs.Handled = True
        End Select
    End Sub

#End Region
#Region "   穴割リスト チェックボックス"

    '-----------------------------------------------------------------------
    '   Check1_CheckedChanged()
    '   ｿｰﾄチェックボックス
    '-----------------------------------------------------------------------
    Private Sub Check1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckedChanged
        If IsInitialize = True Then Exit Sub
        ' When bit 64 of PayViewer is set, the checkbox change is ignored.
        If (PayViewer And 64) <> 0 Then Exit Sub

        ' The extents are recomputed before DispLayout so the layout uses the new sort setting.
        Call CalcMinMax()
        Call DispLayout()
    End Sub

#End Region
#Region "   印半画面のオフセット位置移動"
    Private Sub _OFXY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _OFXY_1.KeyPress, _OFXY_0.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim flg As Integer

        Select Case KeyAscii
            ' Enter moves focus to the other offset field.
            Case 13
                If eventSender.Equals(_OFXY_1) Then
                    _OFXY_0.Focus()
                Else
                    _OFXY_1.Focus()
                End If
            Case Else
                ' flg = 2 is passed to MOJI_CHECK along with the key. A negative flg after the
                ' call discards the key.
                flg = 2
                MOJI_CHECK(KeyAscii, flg)

                If flg < 0 Then
                    eventArgs.Handled = True
                End If
        End Select
    End Sub

    Private Sub _OFXY_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OFXY_1.LostFocus, _OFXY_0.LostFocus
        Dim n As Integer

        ' _OFXY_0 is the X offset (0) and _OFXY_1 the Y offset (1).
        n = IIf(eventSender.Equals(_OFXY_0), 0, 1)
        ' Stores the value under GET_TNO_OFF, the drawing captured at GotFocus, so the edit goes
        ' to the drawing where editing began even if TNO has since changed.
        WOFXY(n, GET_TNO_OFF) = CType(eventSender, TextBox).Text

        Call DispLayout()
    End Sub

    Private Sub _OFXY_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OFXY_1.GotFocus, _OFXY_0.GotFocus
        ' Hides the floating layer combo, selects the whole field for overtyping, and records the
        ' current drawing for the LostFocus write.
        SOUNM.Visible = False
        CType(eventSender, TextBox).SelectAll()
        GET_TNO_OFF = TNO
    End Sub

#End Region
#Region "   "
    ''' <summary>
    ''' Returns the text up to the first space. "ABC DEF" gives "ABC", and an empty string or a
    ''' leading space gives "".
    ''' </summary>
    Private Function NameGet(ByVal obj As String) As String
        Dim i As Integer
        Dim rtn As String = ""

        If Len(obj) = 0 Then
            Return (rtn)
        End If

        For i = 1 To Len(obj)
            If Mid(obj, i, 1) = " " Then Exit For
            rtn = rtn + Mid(obj, i, 1)
        Next
        Return (rtn)
    End Function
    Private Sub SouAsLayer_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouAsLayer.CheckedChanged
        ' LayerNameAdd can be used only while SouAsLayer is checked.
        LayerNameAdd.Enabled = SouAsLayer.Checked
        UpFlg = True
    End Sub

#End Region


    Private Sub _Comment_0_Keyup(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _Comment_6.KeyUp, _Comment_5.KeyUp, _Comment_4.KeyUp, _Comment_3.KeyUp, _Comment_2.KeyUp, _Comment_1.KeyUp, _Comment_0.KeyUp

        Dim index As Integer = GetSelectedIndex(eventSender, Comment6)
        Dim Index2 As Integer = index

        ' HoleList(row) is the BFH that v2_Change used to fill this row.
        HoleSetTbl(HoleList(Index2)).Comnt = Comment6(Index2).Text
    End Sub


    Private Sub _Comment2_0_Keyup(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _Comment2_0.KeyUp, _Comment2_1.KeyUp, _Comment2_4.KeyUp, _Comment2_3.KeyUp, _Comment2_2.KeyUp
        Dim index As Integer = GetSelectedIndex(eventSender, Comment66)
        Dim Index2 As Integer = index

        ' HoleList(row) is the BFH that V0_Change used to fill this row.
        HoleSetTbl(HoleList(Index2)).Comnt = Comment66(Index2).Text

    End Sub

    ''' <summary>
    ''' These checkboxes only mark the setup as changed. Their values are read elsewhere.
    ''' </summary>
    Private Sub CheckNTH_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNTH.CheckedChanged
        UpFlg = True
    End Sub
    Private Sub CheckNTH2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNTH2.CheckedChanged
        UpFlg = True
    End Sub

    ''' <summary>
    ''' Swaps every per-drawing setting between drawings numf and numt: name, scale, flags, WOS,
    ''' both offsets, layer slots 1 to 40, layer count, layer string and Mount_Men. Equal arguments
    ''' leave everything unchanged.
    ''' </summary>
    Private Sub Z_ListChenge(ByRef numf As Integer, ByRef numt As Integer)
        Dim WOF(1) As Single
        Dim WS_NM_TRS(40) As String
        Dim WS_NO_TRS(40) As Short
        Dim DUM As String
        Dim WS_TRS As Single
        Dim WS_ZOK_TRS(40) As Short
        Dim WS_TRS2 As Short
        Dim i As Integer

        '全て入れ替える
        DUM = WNAME(numt)
        WNAME(numt) = WNAME(numf)
        WNAME(numf) = DUM
        WS_TRS = WBAI(numt)
        WBAI(numt) = WBAI(numf)
        WBAI(numf) = WS_TRS
        DUM = WFLAG(numt)
        WFLAG(numt) = WFLAG(numf)
        WFLAG(numf) = DUM
        WS_TRS2 = WOS(numt)
        WOS(numt) = WOS(numf)
        WOS(numf) = WS_TRS2
        WOF(0) = WOFXY(0, numt)
        WOFXY(0, numt) = WOFXY(0, numf)
        WOFXY(0, numf) = WOF(0)
        WOF(1) = WOFXY(1, numt)
        WOFXY(1, numt) = WOFXY(1, numf)
        WOFXY(1, numf) = WOF(1)

        ' Slot 0 of the layer arrays is not swapped. Only slots 1 to 40 are exchanged.
        For i = 1 To 40
            WS_ZOK_TRS(i) = WS_ZOK(i, numt)
            WS_ZOK(i, numt) = WS_ZOK(i, numf)
            WS_ZOK(i, numf) = WS_ZOK_TRS(i)
            WS_NM_TRS(i) = WS_NM(i, numt)
            WS_NM(i, numt) = WS_NM(i, numf)
            WS_NM(i, numf) = WS_NM_TRS(i)
            WS_NO_TRS(i) = WS_NO(i, numt)
            WS_NO(i, numt) = WS_NO(i, numf)
            WS_NO(i, numf) = WS_NO_TRS(i)
        Next

        WS_TRS2 = WSCnt(numt)
        WSCnt(numt) = WSCnt(numf)
        WSCnt(numf) = WS_TRS2
        DUM = WS_LAYER(numt)
        WS_LAYER(numt) = WS_LAYER(numf)
        WS_LAYER(numf) = DUM
        WS_TRS2 = Mount_Men(numt)
        Mount_Men(numt) = Mount_Men(numf)
        Mount_Men(numf) = WS_TRS2
    End Sub


    Private Sub CMD_Chenge_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_Chenge.CheckedChanged
        ' ChenPr follows the checkbox, and the button shows yellow while it is on.
        ChenPr = CMD_Chenge.Checked
        If CMD_Chenge.Checked = True Then
            CMD_Chenge.BackColor = Color.Yellow
        Else
            CMD_Chenge.BackColor = SystemColors.Control
        End If

        ' Switching on clears the drawing selection and sets TNO to 0, so no drawing stays
        ' current.
        If ChenPr = True Then
            ZumenList.SelectedItems.Clear()
            TNO = 0
        End If

        chkComment.Focus()
    End Sub


    '印刷ﾊﾟﾗﾒｰﾀ穴アシストのチェンジ
    Public Sub Print_Para_AssistChenge()
        Dim i As Integer
        ' This local hides the form-level TNO, so the assignment and ListONCnt below use the local
        ' value 0.
        Dim TNO As Integer

        PPACflg = True
        CheckPart_LND.Checked = True
        TNO = 0
        box(0).SelectedIndex = 0
        '---------
        '  表面
        '---------
        ZumenCnt = 0
        ZumenCnt += 1
        WNAME(ZumenCnt) = "部品面実装図"
        WBAI(ZumenCnt) = 0
        ' WFLAG is built by concatenating one character at a time. The front drawing gets "2100"
        ' and the back drawing "2201".
        WFLAG(ZumenCnt) = 2
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & 1
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & 0
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & "0"
        WOS(ZumenCnt) = 1
        WOFXY(0, ZumenCnt) = 0
        WOFXY(1, ZumenCnt) = 0

        ' Clears all 40 layer slots before Assist_WSOU_Set fills slots 1 to 3. WSCnt then records
        ' those three.
        For i = 1 To 40
            WS_ZOK(i, ZumenCnt) = 0     '表示可否チェック
            WS_NM(i, ZumenCnt) = ""     'レイヤー名
            WS_NO(i, ZumenCnt) = 0      'レイヤー選択番号
        Next

        Call Assist_WSOU_Set(1, ZumenCnt, 23)
        Call Assist_WSOU_Set(2, ZumenCnt, 3)
        Call Assist_WSOU_Set(3, ZumenCnt, 4)

        WSCnt(ZumenCnt) = 3

        WS_LAYER(ZumenCnt) = "0"
        '--------
        ' 裏面
        '--------

        ZumenCnt += 1
        WNAME(ZumenCnt) = "半田面実装図"
        WBAI(ZumenCnt) = 0
        WFLAG(ZumenCnt) = 2
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & 2        '右回りに
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & 0
        WFLAG(ZumenCnt) = WFLAG(ZumenCnt) & "1"
        WOS(ZumenCnt) = 1
        WOFXY(0, ZumenCnt) = 0
        WOFXY(1, ZumenCnt) = 0
        For i = 1 To 40
            WS_ZOK(i, ZumenCnt) = 0     '表示可否チェック
            WS_NM(i, ZumenCnt) = ""     'レイヤー名
            WS_NO(i, ZumenCnt) = 0      'レイヤー選択番号
        Next

        ' The back drawing uses the same first layer argument (23) as the front but different ones
        ' for slots 2 and 3.
        Call Assist_WSOU_Set(1, ZumenCnt, 23)
        Call Assist_WSOU_Set(2, ZumenCnt, 13)
        Call Assist_WSOU_Set(3, ZumenCnt, 14)
        WSCnt(ZumenCnt) = 3


        WS_LAYER(ZumenCnt) = "0"

        ListONCnt.Text = TNO
        Z_ListDisp()

        ' After Z_ListDisp rebuilds ZumenList, the front drawing is selected. The back drawing's
        ' name is tried when the index comes back -1.
        i = ZumenList.FindItemWithText("部品面実装図").Index
        If i = -1 Then
            i = ZumenList.FindItemWithText("半田面実装図").Index
        End If

        ZumenList.SelectedItems.Clear()
        ZumenList.Items(i).Selected = True
    End Sub
End Class
