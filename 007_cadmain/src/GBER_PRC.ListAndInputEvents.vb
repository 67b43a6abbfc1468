' Handles the mouse, keyboard and focus events of a ten-row scrolling list and its inline editors
' on this form. Visible row i (0 to 9) shows entry DISP_TOP + i + 1 of the 1-based S_DT array,
' with MR_SW and MR_XY kept in step beside it, and DISP_MAX counts the entries. Deletes and swaps
' change that data and then call V1_Change to redraw all ten rows. Clicking a row's name opens
' SOUNM over that row and stores the row in BK_INDEX, which the SOUNM and NOIN handlers read later
' to know which entry to update. TX_IN boxes filter keys, keep the pre-edit text in back_text and
' restore it on Escape or a bad value, while Txt2 and Txt3 write to a label on Enter and open the
' next one.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks the typed number and, when an insert is pending (INS_SW not 0), appends it to the
    ''' chosen name on row BK_INDEX. The limit is 1 to 30 while INS_SW is below 4 and 1 to 200 when
    ''' it is 4. Any other INS_SW value has no range check. A rejected value beeps and puts back
    ''' back_text, leaving INS_SW and SOUNM unchanged.
    ''' </summary>
    Private Sub NOIN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NOIN.Leave
        Dim sc As Integer
        Dim xxx As Single


        xxx = Val(NOIN.Text)
        If (INS_SW < 4) And ((xxx < 1) Or (xxx > 30)) Then
            Beep()
            NOIN.Text = back_text
            Exit Sub
        End If
        If (INS_SW = 4) And ((xxx < 1) Or (xxx > 200)) Then
            Beep()
            NOIN.Text = back_text
            Exit Sub
        End If
        NO_IN.Visible = False
        If INS_SW = 0 Then Exit Sub

        ' Converts the visible row BK_INDEX into its 1-based data index. For example, DISP_TOP = 5
        ' and BK_INDEX = 2 give entry 8.
        sc = DISP_TOP + BK_INDEX + 1
        S_DT(sc).ZOKNM = SOUNM.Text & " " & xxx
        S_NM(BK_INDEX).Text = SOUNM.Text & " " & xxx

        ' Only INS_SW = 1 changes ZOK here, offsetting the number by 30, so 7 becomes 37. Other
        ' modes keep the existing ZOK.
        Select Case INS_SW
            Case 1
                S_DT(sc).ZOK = 30 + xxx
        End Select

        Call SOU_NO_CHK()
        SOUNM.Visible = False
        INS_SW = 0

    End Sub

    Private Sub O_SW_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Call MSG_DISP(109)
    End Sub
    ''' <summary>
    ''' Buttons work in pairs, and each pair writes 0 or 1 into one PP slot. Index 0/1 sets PP(1),
    ''' 2/3 sets PP(2) and 4 sets PP(3). For example, index 3 gives Int(1.5) + 1 = 2 with ss = 1, so
    ''' PP(2) = 1.
    ''' </summary>
    Private Sub p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles p.Click
        Dim Index As Short = p.GetIndex(eventSender)

        Dim sc As Short
        Dim ss As Short

        sc = Int(Index / 2) + 1
        ss = Index Mod 2
        PP(sc) = ss

        ' Button 4 has no partner, so it only stores PP(3) = 0 and leaves the colours unchanged.
        If Index = 4 Then Exit Sub
        ' Highlights the pressed button and greys its partner, which is the next index for an even
        ' button and the previous index for an odd one.
        If ss = 0 Then
            p(Index).BackColor = System.Drawing.Color.LemonChiffon
            p(Index + 1).BackColor = System.Drawing.Color.Silver
        Else
            p(Index).BackColor = System.Drawing.Color.LemonChiffon
            p(Index - 1).BackColor = System.Drawing.Color.Silver
        End If
    End Sub

    Private Sub p_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles p.MouseMove
        Call MSG_DISP(113)
    End Sub
    ''' <summary>
    ''' A right-click asks whether to remove the layer numbered in that row's SNO text. A left-click
    ''' either commits a pending number entry or opens the SOUNM chooser over the clicked row.
    ''' </summary>
    Private Sub S_NM_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles S_NM.MouseDown
        Dim Index As Integer = S_NM.GetIndex(eventSender)

        Dim c As Integer
        Dim TSN As Integer
        Dim xx As Single

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            If VB.Trim(S_NM(Index).Text) = "" Then Exit Sub
            TSN = Val(SNO(Index).Text)
            ' Rows with an empty name, or whose TF_IX flag is 0, are ignored, so only flagged
            ' layers can be confirmed.
            If TF_IX(TSN).flg = 0 Then Exit Sub
            c = MsgBox(Str(TSN) & "層データを削除しますか？", MsgBoxStyle.YesNo, "確　認")
            If c = MsgBoxResult.No Then Exit Sub
            ' Passes the layer number and its SP value to SetEP on the active board file's Tfix
            ' collection. The display is then refreshed through DISP_TF_DT_CALL.
            Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP(TSN, TF_IX(TSN).SP)

            Call DISP_TF_DT_CALL(3, 0)

            Exit Sub
        End If
        ' While a number entry is pending, the click finishes it for row BK_INDEX, not the clicked
        ' row. Here ZOK = INS_SW + number, so INS_SW 1 with 5 gives 6.
        If INS_SW > 0 Then

            NO_IN.Visible = False
            xx = Val(NOIN.Text)

            S_DT(DISP_TOP + BK_INDEX + 1).ZOKNM = SOUNM.Text & " " & xx
            S_NM(BK_INDEX).Text = SOUNM.Text & " " & xx
            S_DT(DISP_TOP + BK_INDEX + 1).ZOK = INS_SW + xx
            SOUNM.Visible = False
            INS_SW = 0
            Exit Sub
        End If

        ' The chooser opens only for rows with a file name. BK_INDEX is set last, and the SOUNM
        ' handlers use it to find the row being edited.
        If S_DT(DISP_TOP + Index + 1).FIL.Length = 0 Then Exit Sub
        SOUNM.Top = S_NM(Index).Top
        SOUNM.Text = ResourcesGetString(531)
        SOUNM.Visible = True
        SOUNM.Select()
        BK_INDEX = Index
    End Sub

    ''' <summary>
    ''' Hint 94 appears only when wx(10) is below 3 and the hovered row has a file. Every other case
    ''' shows 999.
    ''' </summary>
    Private Sub S_NM_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles S_NM.MouseMove
        Dim index As Short = S_NM.GetIndex(eventSender)

        If wx(10) < 3 Then
            If Len(S_DT(DISP_TOP + index + 1).FIL) = 0 Then
                Call MSG_DISP(999)
            Else
                Call MSG_DISP(94)
            End If
        Else
            Call MSG_DISP(999)
        End If
    End Sub
    ''' <summary>
    ''' el is the 1-based data entry under the clicked row. A right-click deletes it and closes the
    ''' gap. In ChenPr mode, two left-clicks swap two entries. Otherwise a left-click opens
    ''' frmPalette for viewer licences or calls SetGinFile.
    ''' </summary>
    Private Sub SNO_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SNO.MouseDown
        Dim Index As Short = SNO.GetIndex(eventSender)

        Dim c As Integer
        Dim k1 As Byte
        Dim xx As Single
        Dim sd As SouData
        Dim el As Integer

        el = DISP_TOP + Index + 1

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            SelNO = 0
            ' Only rows holding a file or a number can be deleted. Cancelling at the prompt leaves
            ' both the data and the list unchanged.
            If S_DT(el).FIL.Length > 0 Or S_DT(el).NO > 0 Then
                c = MsgBox(ResourcesGetString(7391), MsgBoxStyle.YesNo, ResourcesGetString(5360))
                If c = MsgBoxResult.No Then Exit Sub
                S_DT(el).Clear()
                FIL_NM(Index).Text = ""
                ToolTip1.SetToolTip(FIL_NM(Index), "")
                FIL_NM(Index).BackColor = System.Drawing.Color.White
                SNO(Index).Text = ""
                SNO(Index).BackColor = System.Drawing.Color.White
                S_NM(Index).Text = ""
                S_NM(Index).BackColor = System.Drawing.Color.White
                DISP_MAX = DISP_MAX - 1
                ' Moves every later entry up by one, field by field, together with its MR_SW and
                ' MR_XY values. For example, with 12 entries, deleting entry 4 sets DISP_MAX to 11
                ' and copies 5 into 4 up to 12 into 11. The last pass reads one slot past the old
                ' last entry, so S_DT, MR_SW and MR_XY need room beyond the count.
                If el <> DISP_MAX + 1 Then
                    For c = el To DISP_MAX + 1
                        S_DT(c).FIL = S_DT(c + 1).FIL
                        S_DT(c).NO = S_DT(c + 1).NO
                        S_DT(c).ZOK = S_DT(c + 1).ZOK
                        S_DT(c).ZOKNM = S_DT(c + 1).ZOKNM
                        MR_SW(c) = MR_SW(c + 1)
                        MR_XY(c) = MR_XY(c + 1)
                    Next c
                End If
                ' With at least ten entries the scrollbar stays enabled with Maximum = DISP_MAX -
                ' 9, so 15 entries give 6. Fewer entries fit on one page, so the view returns to
                ' the top and scrolling is turned off.
                If DISP_MAX > 9 Then
                    If V1.Enabled = False Then V1.Enabled = True
                    V1.Maximum = DISP_MAX - 9
                Else
                    DISP_TOP = 0
                    V1.Value = 0
                    V1.Enabled = False
                End If


                Call V1_Change(DISP_TOP)

            End If
            Exit Sub

        End If


        ' The first click on a non-empty row marks its data index in SelNO and highlights it. A
        ' second click on another non-empty row swaps the two entries. Clicking the marked row
        ' again clears the mark. Clicks on empty rows do nothing in this mode.
        If ChenPr = True Then
            If S_DT(el).FIL.Length > 0 Or S_DT(el).NO > 0 Then
                If SelNO = 0 Then
                    FIL_NM(Index).BackColor = System.Drawing.Color.LemonChiffon
                    SelNO = DISP_TOP + Index + 1
                Else
                    If el = SelNO Then

                        SelNO = 0
                        Exit Sub
                    End If
                    ' The swap moves each field separately through the temporary sd, k1 and xx
                    ' values. Every column, including the MR_SW and MR_XY values, must be swapped,
                    ' or the rows would mix data from both entries.
                    sd.FIL = S_DT(SelNO).FIL
                    S_DT(SelNO).FIL = S_DT(el).FIL
                    S_DT(el).FIL = sd.FIL

                    sd.NO = S_DT(SelNO).NO
                    S_DT(SelNO).NO = S_DT(el).NO
                    S_DT(el).NO = sd.NO

                    sd.ZOK = S_DT(SelNO).ZOK
                    S_DT(SelNO).ZOK = S_DT(el).ZOK
                    S_DT(el).ZOK = sd.ZOK

                    sd.ZOKNM = S_DT(SelNO).ZOKNM
                    S_DT(SelNO).ZOKNM = S_DT(el).ZOKNM
                    S_DT(el).ZOKNM = sd.ZOKNM

                    k1 = MR_SW(SelNO)
                    MR_SW(SelNO) = MR_SW(el)
                    MR_SW(el) = k1

                    xx = MR_XY(SelNO)
                    MR_XY(SelNO) = MR_XY(el)
                    MR_XY(el) = xx
                    If DISP_MAX > 9 Then
                        If V1.Enabled = False Then V1.Enabled = True
                        V1.Maximum = DISP_MAX - 9
                    Else
                        DISP_TOP = 0
                        V1.Value = 0
                        V1.Enabled = False
                    End If
                    SelNO = 0

                    Call V1_Change(DISP_TOP)
                End If

            End If
            Exit Sub
        End If

        ' Viewer licences open frmPalette only when wx(10) is below 3 and the row has both a file
        ' and a name. wx(13) and wx(9) are set before the window is shown, and an already shown
        ' palette is closed first so it opens again.
        If License.IsViewer = True Then
            If wx(10) >= 3 Then Exit Sub
            If S_DT(DISP_TOP + Index + 1).FIL.Length = 0 Then Exit Sub
            If S_DT(DISP_TOP + Index + 1).ZOKNM.Length = 0 Then Exit Sub
            wx(13) = 103
            wx(9) = Index
            If mini_win_ON(35 + 2) = ShowStatus.Show Then frmPalette.Close()

            WindowShow(frmPalette, Me)
            Exit Sub
        End If

        Call SetGinFile(Index)
    End Sub

    Private Sub SNO_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SNO.MouseMove
        Dim index As Short = SNO.GetIndex(eventSender)

        ' Hint 174 appears only when wx(10) is below 3 and the row has both a file and a name.
        ' Every other case shows 999.
        If wx(10) < 3 Then
            If Len(S_DT(DISP_TOP + index + 1).FIL) = 0 Then
                Call MSG_DISP(999)
            ElseIf Len(S_DT(DISP_TOP + index + 1).ZOKNM) = 0 Then
                Call MSG_DISP(999)
            Else
                Call MSG_DISP(174)
            End If
        Else
            Call MSG_DISP(999)
        End If
    End Sub
    ''' <summary>
    ''' Applies the choice made in SOUNM to entry DISP_TOP + BK_INDEX + 1. The LAY_DEL item empties
    ''' that entry and closes the gap below it. Any other item is read as "number:name", and the
    ''' name and layer data are stored.
    ''' </summary>
    Private Sub SOUNM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SOUNM.SelectedIndexChanged


        Dim sc As Integer
        Dim ss As String

        Dim Index As Integer
        Dim LayNo As Short
        Dim lk As Integer

        sc = DISP_TOP + BK_INDEX + 1
        If SOUNM.Text = LAY_DEL Then
            S_DT(sc).Clear()

            S_NM(BK_INDEX).Text = ""
            SNO(BK_INDEX).Text = "-"
            SNO(BK_INDEX).BackColor = System.Drawing.Color.White

            SOUNM.Visible = False


            FIL_NM(BK_INDEX).Text = ""
            ToolTip1.SetToolTip(FIL_NM(BK_INDEX), "")
            FIL_NM(BK_INDEX).BackColor = System.Drawing.Color.White

            ' When the cleared entry is at or after the last one, nothing needs to move up, so the
            ' handler stops after blanking the row.
            If sc >= DISP_MAX Then Exit Sub
            For lk = sc + 1 To DISP_MAX
                S_DT(lk - 1).ZOKNM = S_DT(lk).ZOKNM
                S_DT(lk - 1).NO = S_DT(lk).NO
                S_DT(lk - 1).ZOK = S_DT(lk).ZOK
                S_DT(lk - 1).FIL = S_DT(lk).FIL
                ' Past entry DISP_TOP + 10, only the data shifts and those rows are not redrawn
                ' here. A visible row's control index is lk - DISP_TOP - 2 because entry lk has
                ' moved to lk - 1. For example, DISP_TOP = 0 and lk = 3 refill row 1.
                If lk - 1 > DISP_TOP + 10 Then Continue For
                ' ING_FIL.Text is read right after FIL_LEN_SET for the same entry, which is the
                ' same pairing V1_Change uses to fill FIL_NM.
                FIL_LEN_SET(lk)
                FIL_NM(lk - DISP_TOP - 2).Text = ING_FIL.Text
                ToolTip1.SetToolTip(FIL_NM(lk - DISP_TOP - 2), S_DT(lk).FIL)

                S_NM(lk - DISP_TOP - 2).Text = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(S_DT(lk - 1).ZOK)

                LayNo = GetLayerNoFromZNo(S_DT(lk - 1).ZOK)
                If LayNo > 0 Then
                    SNO(lk - DISP_TOP - 2).Text = LayNo
                    SNO(lk - DISP_TOP - 2).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(S_DT(lk - 1).NO).L_COL))
                Else
                    SNO(lk - DISP_TOP - 2).Text = "-"
                    SNO(lk - DISP_TOP - 2).BackColor = System.Drawing.Color.White
                End If

            Next lk

            ' After the shift, the last slot still holds a copy of the entry before it, so it is
            ' cleared before the count drops.
            S_DT(DISP_MAX).Clear()
            DISP_MAX = DISP_MAX - 1
            ' The scrollbar follows the new count. With ten or more entries it steps back one
            ' position when it can, keeping the view filled. Otherwise Maximum becomes LargeChange
            ' - 1, and the bar is reset and disabled.
            If DISP_MAX >= 10 Then
                V1.Maximum = DISP_MAX - 9
                If V1.Value > 0 Then V1.Value = V1.Value - 1
            Else
                V1.Maximum = 0 + V1.LargeChange - 1
                V1.Value = 0
                If V1.Enabled = True Then V1.Enabled = False
            End If


            Exit Sub
        End If

        ' Splits the item at its first colon. For example, "12:Wall" gives position 2 and name
        ' "Wall". Without a colon, IndexOf returns -1 and the whole text becomes the name.
        Index = SOUNM.Text.IndexOf(":")
        ss = SOUNM.Text.Substring(Index + 1)
        S_DT(sc).ZOKNM = ss
        S_NM(BK_INDEX).Text = ss
        ' LayNo goes into SOU_NO_GET holding the colon position. The value it holds after the call
        ' is used as the TF_IX index and stored in NO, and that TF_IX entry also supplies ZOK.
        LayNo = CShort(Index)
        Call SOU_NO_GET(ss, LayNo)
        Index = LayNo
        SNO(BK_INDEX).Text = Index
        SNO(BK_INDEX).BackColor = ColorTranslator.FromOle(PaletteRGB(TF_IX(Index).L_COL))
        S_DT(sc).NO = Index
        S_DT(sc).ZOK = TF_IX(Index).L_ZOK
        SOUNM.Visible = False

        If wx(10) <> 3 Then Call SOU_NO_CHK()


    End Sub

    ''' <summary>
    ''' Lets the user type a layer number straight into SOUNM. Keys 8 and 18 pass unchanged, and
    ''' every other key except Enter and 0 to 9 is replaced by character 0.
    ''' </summary>
    Private Sub SOUNM_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SOUNM.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim ACT_SOU As Integer
        Dim ss As String
        Dim sc As Integer
        Dim sel As Integer
        If KeyAscii = 8 Or KeyAscii = 8 Or KeyAscii = 18 Then Exit Sub
        If KeyAscii <> 13 And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
            eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
            Exit Sub
        End If
        If KeyAscii = 13 Then
            KeyAscii = 0
            eventArgs.KeyChar = Microsoft.VisualBasic.Chr(0)
            ss = Trim(SOUNM.Text)
            ' Length is checked before value, so "0255" is refused even though it equals 255. Only
            ' 1 to 255 is accepted.
            If Len(ss) > 3 Then
                MsgBox(ResourcesGetString(4556), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            If Val(ss) < 1 Or Val(ss) > 255 Then
                MsgBox(ResourcesGetString(4557), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            sc = Val(ss)
            sel = DISP_TOP + BK_INDEX + 1
            ' ACT_SOU is filled by ACT_NO_DISP_POS_SET from the typed number, and it selects the
            ' ACT_SOU_NAME entry. That entry must contain a colon, or element 1 of the split does
            ' not exist. Only the text between the first and second colon is kept, so "3 : Wall"
            ' gives "Wall".
            Call ACT_NO_DISP_POS_SET(sc, ACT_SOU)

            ss = Trim(VB.Split(ACT_SOU_NAME(ACT_SOU), ":")(1))
            S_DT(sel).ZOKNM = ss
            S_NM(BK_INDEX).Text = ss
            SNO(BK_INDEX).Text = sc
            SNO(BK_INDEX).BackColor = ColorTranslator.FromOle(PaletteRGB(TF_IX(sc).L_COL))
            S_DT(sel).NO = sc
            S_DT(sel).ZOK = TF_IX(sc).L_ZOK
            SOUNM.Visible = False

            If wx(10) <> 3 Then
                Call SOU_NO_CHK()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub SOUNM_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SOUNM.Leave
        SOUNM.Visible = False
    End Sub
    ''' <summary>
    ''' Works with TX_IN_Enter. When a box was entered by a left click, the click that follows would
    ''' drop the select-all, so it selects again once. Clearing Tag lets later clicks place the
    ''' caret normally.
    ''' </summary>
    Private Sub TX_IN_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TX_IN.MouseClick
        Dim Index As Short = TX_IN.GetIndex(eventSender)

        If TX_IN(Index).Tag = 1 Then
            TX_IN(Index).SelectionStart = 0
            TX_IN(Index).SelectionLength = Len(TX_IN(Index).Text)
        End If
        TX_IN(Index).Tag = 0
    End Sub


    Private Sub TX_IN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TX_IN.Enter
        Dim Index As Short = TX_IN.GetIndex(eventSender)

        TX_IN(Index).SelectionStart = 0
        TX_IN(Index).SelectionLength = Len(TX_IN(Index).Text)
        ' MouseButtons is read late-bound through eventSender, and it tells whether the left
        ' button was down when focus arrived.
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            TX_IN(Index).Tag = 1
        Else
            TX_IN(Index).Tag = 0
        End If
        ACTVATE()
    End Sub

    Private Sub TX_IN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TX_IN.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Index As Short = TX_IN.GetIndex(eventSender)
        ' Escape (key code 27) restores the text saved before the first edit and selects it. It
        ' also resets first_sw so the next keystroke saves a fresh back_text.
        If KeyCode = 27 Then
            If Len(back_text) > 0 Then
                TX_IN(Index).Text = back_text
                TX_IN(Index).SelectionStart = 0
                TX_IN(Index).SelectionLength = Len(TX_IN(Index).Text)
                first_sw = 0
            End If
        End If

    End Sub
    Private Sub TX_IN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TX_IN.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = TX_IN.GetIndex(eventSender)

        Dim MOJI_SU As Short
        Dim i As Integer

        ' Enter moves focus to the next box and wraps around: 1 to 2 to 1 when wx(10) is 3,
        ' otherwise 1 to 4 and back to 1. Box 0 moves to 1.
        If KeyAscii = 13 Then
            KeyAscii = 0
            first_sw = 0
            i = Index + 1
            If wx(10) = 3 Then
                If i > 2 Then i = 1
            Else
                If i > 4 Then i = 1
            End If
            TX_IN(i).Focus()
            GoTo STOP_INS
        End If

        ' Boxes 1 and 2 pass mode 1 to MOJI_CHECK and boxes 3 and 4 pass mode 2. Box 0 skips the
        ' check. A negative MOJI_SU after the call rejects the key.
        Select Case Index
            Case 1, 2 : MOJI_SU = 1
            Case 3, 4 : MOJI_SU = 2
            Case Else : GoTo STOP_INS
        End Select
        Call MOJI_CHECK(KeyAscii, MOJI_SU)
        If MOJI_SU < 0 Then
            KeyAscii = 0
        ElseIf first_sw = 0 Then
            back_text = TX_IN(Index).Text
            first_sw = 1
        End If
' Writing back KeyAscii as 0 and marking the event handled drops the character, and Enter is
' dropped the same way.
STOP_INS:
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Box 0 is never checked. Boxes 1 and 2 must lie within 0.1 to 10. Boxes 1 to 4 are also
    ''' refused when their size exceeds the X_MAX to X_MIN span, so X_MIN = -50 and X_MAX = 150
    ''' allow up to 200. A refused value beeps and is replaced by back_text.
    ''' </summary>
    Private Sub TX_IN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TX_IN.Leave
        Dim Index As Short = TX_IN.GetIndex(eventSender)
        Dim xx As Single

        If Index = 0 Then Exit Sub
        xx = Val(TX_IN(Index).Text)
        If Index = 1 Or Index = 2 Then
            If xx < 0.1 Or xx > 10 Then
                Beep()
                TX_IN(Index).Text = back_text
                Exit Sub
            End If
        End If
        If Math.Abs(xx) > Math.Abs(X_MAX - X_MIN) Then
            Beep()
            TX_IN(Index).Text = back_text
        End If

    End Sub
    Private Sub TX_IN_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TX_IN.MouseMove
        Call MSG_DISP(129)
    End Sub
    Private Sub Txt2_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.MouseClick
        Dim Index As Short = TX_IN.GetIndex(eventSender)

        ' Uses the same Tag pattern as TX_IN. Tag is set by Txt2_Enter and used once to select all
        ' after a left-click entry.
        If Txt2.Tag = 1 Then
            Txt2.SelectionStart = 0
            Txt2.SelectionLength = Len(Txt2.Text)
        End If
        Txt2.Tag = 0
    End Sub

    Private Sub Txt2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.Enter

        Txt2.SelectionStart = 0
        Txt2.SelectionLength = Len(Txt2.Text)
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            Txt2.Tag = 1
        Else
            Txt2.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Keys 8 and 16 pass. Other keys must be digits, and a third digit is refused, so the box
    ''' holds at most two characters. Enter commits a value of 1 to 20.
    ''' </summary>
    Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim i As Short

        If KeyAscii = 8 Or KeyAscii = 16 Then
        ElseIf KeyAscii <> 13 Then
            If KeyAscii < 48 Or KeyAscii > 57 Then
                KeyAscii = 0
            ElseIf Txt2.Text.Length > 1 Then
                KeyAscii = 0
            End If
        Else
            KeyAscii = 0
            i = Val(Txt2.Text)
            If i < 1 Or i > 20 Then
                MsgBox(ResourcesGetString(7850), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Else
                ' Writes the value to label SV_LB4 and opens the next label through LB4_Click,
                ' wrapping 4 back to 0.
                LB4(SV_LB4).Text = VB.Trim(Txt2.Text)
                Txt2.Visible = False
                i = SV_LB4 + 1
                If i > 4 Then i = 0
                Call LB4_Click(LB4(i), New System.EventArgs())
            End If
        End If
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub Txt3_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt3.MouseClick
        ' Uses the same once-only select-all after a left-click entry that Txt3_Enter sets up.
        If Txt3.Tag = 1 Then
            Txt3.SelectionStart = 0
            Txt3.SelectionLength = Len(Txt3.Text)
        End If
        Txt3.Tag = 0
    End Sub
    Private Sub Txt3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt3.Enter

        Txt3.SelectionStart = 0
        Txt3.SelectionLength = Len(Txt3.Text)
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            Txt3.Tag = 1
        Else
            Txt3.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike Txt2, any character is accepted. Enter writes the trimmed text to label SV_LB2 and
    ''' opens the next one, wrapping 6 back to 0.
    ''' </summary>
    Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim i As Integer

        If KeyAscii = 8 Or KeyAscii = 16 Then
        ElseIf KeyAscii = 13 Then
            KeyAscii = 0
            Lb2(SV_LB2).Text = VB.Trim(Txt3.Text)
            Txt3.Visible = False
            i = SV_LB2 + 1
            If i > 6 Then i = 0
            ' Lets queued window messages run before the next label's click handler starts.
            My.Application.DoEvents()
            Call Lb2_Click(Lb2(i), New System.EventArgs())
        End If
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Redraws all ten visible rows from the data, starting after entry newScrollValue. While
    ''' MIR_JIKU or Txt0 is visible, it does nothing at all, and DISP_TOP keeps its old value too.
    ''' </summary>
    Private Sub V1_Change(ByVal newScrollValue As Integer)

        If MIR_JIKU.Visible = True Or Txt0.Visible = True Then Exit Sub
        DISP_TOP = newScrollValue

        Dim i As Integer
        Dim ddd As Integer

        Dim Lcol, lc As Integer


        For i = 0 To 9
            ddd = DISP_TOP + (i) + 1
            ' Rows past the last entry are blanked in every column.
            If ddd > DISP_MAX Then
                SNO(i).Text = "-"
                SNO(i).BackColor = System.Drawing.Color.White
                FIL_NM(i).Text = ""
                ToolTip1.SetToolTip(FIL_NM(i), "")
                FIL_NM(i).BackColor = System.Drawing.Color.White
                S_NM(i).Text = ""
                MIR_SW(i).Text = ""
                MIR_XY(i).Text = ""
                GoTo NextI
            End If
            If S_DT(ddd).FIL.Length > 0 Then

                ' Entries with a file show "-" when NO is 0. Otherwise they show the number in its
                ' TF_IX palette colour, and L_COL 0 means white.
                If S_DT(ddd).NO = 0 Then
                    SNO(i).Text = "-"
                    SNO(i).BackColor = System.Drawing.Color.White
                Else
                    SNO(i).Text = S_DT(ddd).NO
                    Lcol = TF_IX(S_DT(ddd).NO).L_COL
                    If Lcol = 0 Then
                        SNO(i).BackColor = System.Drawing.Color.White
                    Else
                        SNO(i).BackColor = ColorTranslator.FromOle(PaletteRGB(Lcol))
                    End If
                End If
                FIL_LEN_SET(ddd)
                FIL_NM(i).Text = ING_FIL.Text
                ToolTip1.SetToolTip(FIL_NM(i), S_DT(ddd).FIL)

                FIL_NM(i).BackColor = System.Drawing.Color.White
            Else

                ' Entries without a file show their number and colour only when wx(10) is 3 or
                ' more. Otherwise the number cell is left empty.
                If wx(10) < 3 Then
                    SNO(i).Text = ""
                    SNO(i).BackColor = System.Drawing.Color.White
                Else
                    SNO(i).Text = S_DT(DISP_TOP + (i) + 1).NO
                    lc = TF_IX(S_DT(ddd).NO).L_COL
                    If lc = 0 Then
                        SNO(i).BackColor = System.Drawing.Color.White
                    Else
                        SNO(i).BackColor = ColorTranslator.FromOle(PaletteRGB(lc))
                    End If
                End If
                FIL_NM(i).Text = ""
                ToolTip1.SetToolTip(FIL_NM(i), "")
                FIL_NM(i).BackColor = System.Drawing.Color.White
            End If

            S_NM(i).Text = S_DT(ddd).ZOKNM

            ' MR_SW 0 shows nothing, 1 shows "X", and any other value shows "Y".
            If MR_SW(ddd) = 0 Then
                MIR_SW(i).Text = ""
            ElseIf MR_SW(ddd) = 1 Then
                MIR_SW(i).Text = "X"
            Else
                MIR_SW(i).Text = "Y"
            End If

            ' A zero offset shows "0" only when a mirror letter is shown. Non-zero values use
            ' "0.0###", so 3 becomes "3.0" and 1.23456 becomes "1.2346".
            If MR_XY(ddd) = 0 Then
                If MIR_SW(i).Text = "" Then
                    MIR_XY(i).Text = ""
                Else
                    MIR_XY(i).Text = "0"
                End If
            Else
                MIR_XY(i).Text = Trim(Format(MR_XY(ddd), "0.0###"))
            End If

            ' The entry marked for a swap keeps its highlight when the list scrolls. This runs
            ' after the white reset above so it wins.
            If i + DISP_TOP + 1 = SelNO Then
                FIL_NM(i).BackColor = System.Drawing.Color.LemonChiffon
            End If
NextI:
        Next i
    End Sub


End Class
