' Event handlers and helpers for a form that edits plate-to-layer number assignments, their layer
' attributes and their line and fill colours. SOU_ClickEvent chooses a processing mode in
' L_PRC_SW, lays out the P_TO_L panel and starts Timer1, whose tick moves focus to NO(0). Leaving
' NO(0) stores W_PNO, and leaving NO(1) validates the layer number against P_L. For a new entry it
' fills W_LNO, W_ZOK, W_COLL and W_COLF and shows the palette. PN_L clicks collect two plate
' numbers in sw_no and then swap them in Pcnv. R_NM or R_NO clicks fill the SNAME(0) drop-down,
' remembering the row in BK_IND and a fallback text in back_text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports DataSetLibrary
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage
Imports Common.CDDM
Partial Friend Class P_LAY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the plate number (Index 0) or layer number (Index 1) on leaving the box. Text
    ''' longer than four characters, or a number out of range, goes to NO1_Err, which restores
    ''' back_text. Val yields 0 for non-numeric text, so such text always fails the range checks.
    ''' </summary>
    Private Sub NO_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NO.Leave
        Dim Index As Short = NO.GetIndex(eventSender)
        Dim szNo As String
        Dim LNO As Short

        If Len(NO(Index).Text) > 4 Then GoTo NO1_Err
        Dim X As Single

        LNO = Val(NO(Index).Text)
        ' While INS_SW is set, no validation is done: the NO1_Er2 branch only clears INS_SW and
        ' BK_COL_IND, and nothing is stored.
        If INS_SW <> 0 Then GoTo NO1_Er2
        If Index = 0 And (LNO < 1 Or LNO > PNO_MAX) Then GoTo NO1_Err

        If Index = 1 Then
            'LNO変更時のチェック
            If LNO < 1 Or LNO > 255 Then GoTo NO1_Err
            ' Searches every plate row for the layer number; P_L(ct, 0) holds the count of entries
            ' in row ct.
            For ct As Short = 1 To PNO_MAX
                For k As Short = 1 To P_L(ct, 0)
                    If LNO = P_L(ct, k) Then
                        ' A confirmation is asked only in mode 0, and only when the number is
                        ' already used by the current plate W_PNO. A match in another plate skips
                        ' the question and continues with L_PRC_SW still 0.
                        If L_PRC_SW = 0 Then
                            If ct = W_PNO Then
                                szNo = Common.UpgradeUtility.ResourcesGetString(4746)
                                X = MSGBOXF(szNo, 4, Common.UpgradeUtility.ResourcesGetString(5956))
                                ' A result of 7 rejects the number. Otherwise the existing entry's
                                ' attribute and colours are copied, and L_PRC_SW becomes 2 so the
                                ' set-up below takes values from Pcnv instead of defaults.
                                If X = 7 Then GoTo NO1_Err
                                W_ZOK = L_Z(W_PNO, k)
                                W_COLL = L_CL(W_PNO, k)
                                W_COLF = L_CF(W_PNO, k)
                                L_PRC_SW = 2
                            End If
                        End If
                        ' Any match skips the not-found check below. In mode 1 this is the only
                        ' way to pass, because an unused number is rejected there.
                        GoTo NO1_Er2
                    End If
                Next
            Next
            If L_PRC_SW = 1 Then
                MSGBOXF(Common.UpgradeUtility.ResourcesGetString(5904), 0, Common.UpgradeUtility.ResourcesGetString(5953))
                GoTo NO1_Err
            End If
        End If
NO1_Er2:

        If INS_SW = 0 Then
            If Index = 0 Then
                ' A plate number is only stored; the layout does not change until the layer number
                ' is accepted.
                W_PNO = LNO
                Exit Sub
            Else
                ' Mode 1 accepts the existing number as is: no palette, attribute or name set-up.
                If L_PRC_SW = 1 Then
                    CMD_OK.Visible = True
                    W_LNO = LNO
                    Exit Sub
                End If
                ' Enlarges the panel and resizes the form so its client area ends 60 twips below
                ' the panel. The non-client height (outer minus client) is kept. Example: outer
                ' 3000, client 2600, panel top 240 and height 1575 gives 400 + 240 + 1575 + 60 =
                ' 2275 twips.
                P_TO_L.Height = VB6.TwipsToPixelsY(1575)
                CMD_OK.Top = VB6.TwipsToPixelsY(1080)
                CMD_CAN.Top = VB6.TwipsToPixelsY(1080)
                Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height) + VB6.PixelsToTwipsY(P_TO_L.Top) + VB6.PixelsToTwipsY(P_TO_L.Height) + 60)
                CMD_OK.Visible = True
                ' Lets the resize be processed before the palette form is shown and focus moves.
                System.Windows.Forms.Application.DoEvents()
                W_LNO = LNO
                SNAME(1).Visible = True
                DispPalette(0)

                SNAME(1).Focus()
                SNAME1_SET()
                ' Mode 2 takes attribute and colours from the first Pcnv entry with the same layer
                ' number. If there is none, the values copied from L_Z, L_CL and L_CF in the
                ' search above remain.
                If L_PRC_SW = 2 Then
                    For ctn As Short = 1 To Pcnv(0).PNo
                        If W_LNO = Pcnv(ctn).LNO Then
                            W_ZOK = Pcnv(ctn).L_ZOK
                            W_COLL = Pcnv(ctn).L_COL
                            W_COLF = Pcnv(ctn).F_COL
                            Exit For
                        End If
                    Next
                    INS_SW = 0
                    CMD_OK.Visible = True
                    Dim Wlayername As String
                    Wlayername = NM_SETN()
                    SNAME(1).Items.Add(Wlayername)
                    SNAME(1).Text = Wlayername
                Else
                    Dim LZoku As Short
                    ' The attribute comes from LAY_Zno only when BoardType and PayViewer are both
                    ' 0. A zero attribute leaves W_ZOK and the SNAME(1) text unchanged, but the
                    ' colours are still reset to the palette default, with fill equal to line.
                    If BoardType = 0 And PayViewer = 0 Then
                        LZoku = LAY_Zno(W_LNO)
                    Else
                        LZoku = LayerZoku(W_LNO)
                    End If

                    If LZoku <> 0 Then
                        W_ZOK = LZoku
                        Dim Wlayername As String
                        Wlayername = NM_SETN()
                        SNAME(1).Items.Add(Wlayername)
                        SNAME(1).Text = Wlayername
                    End If
                    W_COLL = frmPalette.GetDefaultColor
                    W_COLF = W_COLL

                End If
                ' PaletteRGB gives an OLE colour value, converted here so the labels show the
                ' chosen line and fill colours.
                lblLCL.BackColor = System.Drawing.ColorTranslator.FromOle(Common.UpgradeUtility.PaletteRGB(W_COLL))
                lblFCL.BackColor = System.Drawing.ColorTranslator.FromOle(Common.UpgradeUtility.PaletteRGB(W_COLF))
                Exit Sub
            End If
        Else
            INS_SW = 0
            BK_COL_IND = -1

            Exit Sub
        End If

' Reached on any rejection: NO(Index) gets back_text and OK is hidden, so the dialog cannot be
' confirmed with an invalid number.
NO1_Err:

        Beep()
        NO(Index).Text = back_text '前回値
        CMD_OK.Visible = False
    End Sub

    Private Sub P_SOU_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P_SOU.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Every keystroke is replaced by Chr(0) and marked handled, so the combo text can change only
    ''' through list selection.
    ''' </summary>
    Private Sub P_SOU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles P_SOU.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ParaGet_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaGet.Click

    End Sub

    ''' <summary>
    ''' Toggles the P_SOU combo's visibility on each click.
    ''' </summary>
    Private Sub PL_UPD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PL_UPD.Click

        'P_SOUのCOMBO BOX表示
        If P_SOU.Visible = False Then
            P_SOU.Visible = True
            Exit Sub
        Else
            P_SOU.Visible = False
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Maps the clicked row to a plate number. Row 0 is plate 1, rows 1 to 4 are shifted by the
    ''' scroll bar when NAI_MAX &gt; 4, and higher rows count back from PNO_MAX. Example: VS1.Value
    ''' 3 and Index 2 give plate 6; with PNO_MAX 10, Index 5 gives 9 and Index 6 gives 10.
    ''' </summary>
    Private Sub PN_L_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PN_L.Click
        Dim Index As Short = PN_L.GetIndex(eventSender)
        Dim scntr As Short
        Dim wPNO As Short

        If NAI_MAX > 4 Then 'VSｽｸﾛｰﾙﾊﾞｰが、有る様なら
            scntr = VS1.Value
        Else
            scntr = 0
        End If
        Select Case Index
            Case 0
                wPNO = 1
            Case 1 To 4
                wPNO = Index + 1 + scntr
            Case Is > 4
                wPNO = PNO_MAX - (6 - Index)
        End Select

        ' Clicking the last selected plate again cancels that selection; any other plate is pushed
        ' as the next choice.
        If sw_no(sw_id) = wPNO Then
            sw_id = sw_id - 1

        Else
            sw_id = sw_id + 1
            sw_no(sw_id) = wPNO
        End If

        RONRI_DISP()

        ' With two plates chosen, every Pcnv entry of one gets the other's number. Example:
        ' sw_no(1)=3 and sw_no(2)=5 turn entries of plate 3 into 5 and of plate 5 into 3.
        ' Henkou_Flg records the change and the selection resets.
        If sw_id = 2 Then
            Dim p As Byte

            For j As Short = 1 To Pcnv(0).PNo
                p = Pcnv(j).PNo 'Byte型で持つためPNo < 256
                If p = CByte(sw_no(1)) Then
                    Pcnv(j).PNo = sw_no(2)
                ElseIf p = CByte(sw_no(2)) Then
                    Pcnv(j).PNo = sw_no(1)
                End If
            Next

            Henkou_Flg = 1

            sw_id = 0

            P_LAY_DISP(1)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills the SNAME(0) drop-down with the entries of the plate shown in PN_L(Index) and places
    ''' it over that row. The plate number is read from the label text after its first character.
    ''' </summary>
    Private Sub R_NM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles R_NM.Click
        Dim Index As Short = R_NM.GetIndex(eventSender)
        Dim wlayername As String
        Dim i As Short
        Dim PN As Short
        Dim LayerNo As Short
        Dim precnt As Short

        SNAME(0).Items.Clear()


        precnt = 0


        BK_IND = Index

        PN = Val(Mid(PN_L(Index).Text, 2, Len(PN_L(Index).Text) - 1))
        For i = 1 To P_L(PN, 0)

            ' Each item reads " n:name", with n from P_L and the name taken from the attribute in
            ' L_Z. An entry with attribute 0 becomes an empty item. SNAME_SelectedIndexChanged
            ' relies on this colon format.
            LayerNo = L_Z(PN, i)
            precnt = P_L(PN, i)

            If LayerNo = 0 Then
                wlayername = ""
            Else
                wlayername = " " & precnt & ":" & DataSetLibrary.DataSet.Instance().Atr.LayerName(LayerNo)
            End If
            SNAME(0).Items.Add(wlayername)

            ' An empty back_text takes the first non-empty item, giving NO_Leave and the combo
            ' text a fallback value.
            If back_text = "" Then back_text = wlayername
        Next

        ' The drop-down sits 15 twips below the top of the R_NO or R_NM control of the row,
        ' depending on the active tab.
        If RONRI.SelectedIndex = 0 Then
            SNAME(0).Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(RONRI.Top) + VB6.PixelsToTwipsY(R_NO(Index).Top) + 15)
            SNAME(0).Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(RONRI.Left) + VB6.PixelsToTwipsX(R_NO(Index).Left))
        Else
            SNAME(0).Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(RONRI.Top) + VB6.PixelsToTwipsY(R_NM(Index).Top) + 15)
            SNAME(0).Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(RONRI.Left) + VB6.PixelsToTwipsX(R_NM(Index).Left))
        End If


        SNAME(0).Visible = True

        If back_text <> "" Then
            SNAME(0).Text = back_text
        End If


    End Sub

    ''' <summary>
    ''' Forwards to the name-cell handler with the same row's R_NM control as sender.
    ''' </summary>
    Private Sub R_NO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles R_NO.Click
        Dim Index As Short = R_NO.GetIndex(eventSender)
        R_NM_Click(R_NM(Index), New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Redraws the rows whenever the tab changes.
    ''' </summary>
    Private Sub RONRI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RONRI.SelectedIndexChanged
        Static fz As Short = RONRI.SelectedIndex
        RONRI_DISP()
        fz = RONRI.SelectedIndex
    End Sub

    ''' <summary>
    ''' For list 0, takes the layer number before the colon (Val skips the leading space). It finds
    ''' that entry in the plate of row BK_IND and shows its line and fill colours in LC and FC.
    ''' Items without a colon are ignored.
    ''' </summary>
    Private Sub SNAME_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SNAME.SelectedIndexChanged
        Dim Index As Short = SNAME.GetIndex(eventSender)
        Dim wLay As String = ""

        If Index = 0 Then
            Dim sidm As Short = InStr(SNAME(0).Text, ":")
            If sidm = 0 Then Exit Sub

            Dim i As Short
            Dim lay As Short
            lay = Val(Mid(SNAME(0).Text, 1, sidm - 1))

            Dim PN As Short
            PN = Val(Mid(PN_L(BK_IND).Text, 2, Len(PN_L(BK_IND).Text) - 1))

            For i = 1 To P_L(PN, 0)

                If P_L(PN, i) = lay Then
                    LC(BK_IND).BackColor = System.Drawing.ColorTranslator.FromOle(Common.UpgradeUtility.PaletteRGB(L_CL(PN, i)))
                    FC(BK_IND).BackColor = System.Drawing.ColorTranslator.FromOle(Common.UpgradeUtility.PaletteRGB(L_CF(PN, i)))
                End If
            Next

        Else
            ' For list 1, rebuilds each layer name with the suffix its number range gets and
            ' compares it with the text. Numbers 121 to 140 get "(POST)" and above 140 get "(RS)",
            ' so 130 becomes name & "(POST)". W_ZOK is left unchanged when nothing matches.
            For ctn As Short = 1 To DataSetLibrary.DataSet.Instance().Atr.LayerNameMax
                Select Case ctn
                    Case Is < 121
                        wLay = DataSetLibrary.DataSet.Instance().Atr.LayerName(ctn)
                    Case 121 To 140
                        wLay = DataSetLibrary.DataSet.Instance().Atr.LayerName(ctn) & "(POST)"
                    Case Is > 140
                        wLay = DataSetLibrary.DataSet.Instance().Atr.LayerName(ctn) & "(RS)"
                End Select

                If wLay = SNAME(1).Text Then
                    W_ZOK = ctn
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Same keystroke suppression as P_SOU_KeyPress, so the layer-name lists accept only list
    ''' selections.
    ''' </summary>
    Private Sub SNAME_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SNAME.KeyPress
        Dim Index As Short
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Index = SNAME.GetIndex(eventSender)

        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the SNAME(0) drop-down is hidden on leaving; SNAME(1) stays as placed by NO_Leave.
    ''' </summary>
    Private Sub SNAME_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SNAME.Leave
        Dim Index As Short = SNAME.GetIndex(eventSender)

        If Index <> 0 Then Exit Sub
        SNAME(0).Visible = False

    End Sub


    ''' <summary>
    ''' Only the second and third buttons are wired, giving Index 2 or 3 (see Initialize). Index 2
    ''' starts mode 0, where a used number needs confirmation. Index 3 starts mode 1, where the
    ''' number must already exist. The palette is closed and the panel is placed 120 twips below
    ''' CMD_PL.
    ''' </summary>
    Private Sub SOU_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _sou_3.Click, _sou_2.Click

        Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(eventSender, sou)

        SNAME(0).Visible = False
        If Index = 2 Or Index = 3 Then
            CMD_PL.Visible = False

            DispPalette(1) 'PALLET表示しない

            P_TO_L.Left = VB6.TwipsToPixelsX(120)
            P_TO_L.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(CMD_PL.Top) + 120)
            CMD_OK.Top = VB6.TwipsToPixelsY(360) 'コマンドボタンの位置を決める
            CMD_CAN.Top = VB6.TwipsToPixelsY(360)
            P_TO_L.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(CMD_OK.Top) + VB6.PixelsToTwipsY(CMD_OK.Height) + 120)
            ' OK stays hidden until NO_Leave accepts a layer number.
            CMD_OK.Visible = False  'コマンドボタンの表示
            CMD_CAN.Visible = True  'コマンドボタンの表示

            P_TO_L.Enabled = True
            P_TO_L.Visible = True

            If Index = 2 Then
                P_TO_L.Text = Common.UpgradeUtility.ResourcesGetString(5163)
            Else
                P_TO_L.Text = Common.UpgradeUtility.ResourcesGetString(5161)
            End If
            L_PRC_SW = Index - 2  'Pano --> LNO 処理の開始
            BL_PRC_SW = L_PRC_SW
            ' Focus is moved on the next timer tick rather than here, after the click has been
            ' processed.
            Timer1.Enabled = True

            Exit Sub
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick


        ' Disabled first so the timer fires only once per start.
        Timer1.Enabled = False


        NO(0).Focus()

    End Sub

    ''' <summary>
    ''' Index 0 sets entry 1 to type 1. Index 1 sets entry PNO_MAX - 1 to type 1 or 3, depending on
    ''' whether the combo text equals resource 7921.
    ''' </summary>
    Private Sub TP_BT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TP_BT.SelectedIndexChanged
        Dim Index As Short = TP_BT.GetIndex(eventSender)
        SNAME(0).Visible = False

        If Index = 0 Then
            ActiveBoardFile.PLayer.SetP_ZOK(1, 1)
        ElseIf TP_BT(1).Text = Common.UpgradeUtility.ResourcesGetString(7921) Then
            ActiveBoardFile.PLayer.SetP_ZOK(PNO_MAX - 1, 1)
        Else
            ActiveBoardFile.PLayer.SetP_ZOK(PNO_MAX - 1, 3)
        End If
        ' With three plates, type 3 in PL_TBL(1) or PL_TBL(2) switches the title and hides the
        ' second selector.
        If PNO_MAX = 3 Then
            With PL_TBL(1)
                If .P_ZOK = 3 Or PL_TBL(2).P_ZOK = 3 Then
                    Me.Text = Common.UpgradeUtility.ResourcesGetString(5148) 'プレートマスター（新直図面）
                    TP_BT(1).Visible = False
                Else
                    Me.Text = Common.UpgradeUtility.ResourcesGetString(5147) 'プレートマスター
                    TP_BT(1).Visible = True
                End If
            End With
        End If
    End Sub

    Private Sub TP_BT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TP_BT.Enter
        Dim Index As Short = TP_BT.GetIndex(eventSender)
        SNAME(0).Visible = False
    End Sub

    ''' <summary>
    ''' Same keystroke suppression as P_SOU_KeyPress.
    ''' </summary>
    Private Sub TP_BT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TP_BT.KeyPress
        Dim Index As Short
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Index = TP_BT.GetIndex(eventSender)

        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The value is not used; RONRI_DISP is simply rerun.
    ''' </summary>
    Private Sub vs1_Change(ByVal newScrollValue As Integer)
        RONRI_DISP()

    End Sub

    ''' <summary>
    ''' F = 0 shows the colour labels and the palette form, owned by this form and not modal. F = 1
    ''' hides them, closes the palette and resets COL_TP to 0.
    ''' </summary>
    Private Sub DispPalette(ByRef F As Short)

        Select Case F
            Case 0
                lblHLCL.Visible = True
                lblHFCL.Visible = True
                lblLCL.Visible = True
                lblFCL.Visible = True

                wx(13) = 101
                Call SetColorType()
                VB6.ShowForm(frmPalette, 0, Me) 'フォームの前面を固定（最小化ボタンを消す）
            Case 1
                lblHLCL.Visible = False
                lblHFCL.Visible = False
                lblLCL.Visible = False
                lblFCL.Visible = False
                frmPalette.Close()
                COL_TP = 0

        End Select

    End Sub

    ''' <summary>
    ''' Highlights the header of the colour being edited by inverting it: COL_TP 1 inverts the line
    ''' header, 2 the fill header, 0 neither. Other values leave the headers as they are.
    ''' </summary>
    Private Sub SetColorType()
        Select Case COL_TP
            Case 0
                Me.lblHLCL.BackColor = System.Drawing.Color.White
                Me.lblHLCL.ForeColor = System.Drawing.Color.Black
                Me.lblHFCL.BackColor = System.Drawing.Color.White
                Me.lblHFCL.ForeColor = System.Drawing.Color.Black
            Case 1
                Me.lblHLCL.BackColor = System.Drawing.Color.Black
                Me.lblHLCL.ForeColor = System.Drawing.Color.White
                Me.lblHFCL.BackColor = System.Drawing.Color.White
                Me.lblHFCL.ForeColor = System.Drawing.Color.Black
            Case 2
                Me.lblHLCL.BackColor = System.Drawing.Color.White
                Me.lblHLCL.ForeColor = System.Drawing.Color.Black
                Me.lblHFCL.BackColor = System.Drawing.Color.Black
                Me.lblHFCL.ForeColor = System.Drawing.Color.White
        End Select
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets a failed lookup leave that caption and continue with the rest.
    ''' </summary>
    Private Sub P_LAY_InitString()
        On Error Resume Next

        Me.Text = Common.UpgradeUtility.ResourcesGetString(5145)
        TP_BT(1).Text = Common.UpgradeUtility.ResourcesGetString(7921)
        RONRI.TabPages.Item(0).Text = Common.UpgradeUtility.ResourcesGetString(5960)
        RONRI.TabPages.Item(1).Text = Common.UpgradeUtility.ResourcesGetString(5954)
        GR_L.Text = Common.UpgradeUtility.ResourcesGetString(6882)
        NAI_L(3).Text = Common.UpgradeUtility.ResourcesGetString(3344)
        NAI_L(2).Text = Common.UpgradeUtility.ResourcesGetString(3344)
        NAI_L(1).Text = Common.UpgradeUtility.ResourcesGetString(3344)
        NAI_L(0).Text = Common.UpgradeUtility.ResourcesGetString(3344)
        Label9.Text = Common.UpgradeUtility.ResourcesGetString(6159)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(5966)
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(5963)
        Label1.Text = Common.UpgradeUtility.ResourcesGetString(5134)
        ParaGet.Text = Common.UpgradeUtility.ResourcesGetString(2935)
        P_SOU.Text = Common.UpgradeUtility.ResourcesGetString(200)
        PL_UPD.Text = Common.UpgradeUtility.ResourcesGetString(5156)
        ToolTip1.SetToolTip(sou(3), Common.UpgradeUtility.ResourcesGetString(5868))
        sou(3).Text = Common.UpgradeUtility.ResourcesGetString(3677)
        ToolTip1.SetToolTip(sou(2), Common.UpgradeUtility.ResourcesGetString(4286))
        sou(2).Text = Common.UpgradeUtility.ResourcesGetString(6024)
        Fm_cmd(0).Text = Common.UpgradeUtility.ResourcesGetString(5884)
        Fm_cmd(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
        Cmd_Rpt.Text = Common.UpgradeUtility.ResourcesGetString(2819)
        Label5.Text = Common.UpgradeUtility.ResourcesGetString(306)
        Label4.Text = Common.UpgradeUtility.ResourcesGetString(264)
        P_TO_L.Text = Common.UpgradeUtility.ResourcesGetString(5162)
        CMD_CAN.Text = Common.UpgradeUtility.ResourcesGetString(6511)
        SNAME(1).Text = Common.UpgradeUtility.ResourcesGetString(5955)
        ToolTip1.SetToolTip(SNAME(1), Common.UpgradeUtility.ResourcesGetString(1749))
        lblHFCL.Text = Common.UpgradeUtility.ResourcesGetString(2403)
        lblHLCL.Text = Common.UpgradeUtility.ResourcesGetString(2747)
        Label8.Text = Common.UpgradeUtility.ResourcesGetString(5955)
        Label7.Text = Common.UpgradeUtility.ResourcesGetString(5960)
        Label6.Text = Common.UpgradeUtility.ResourcesGetString(5176)
        COL_PALD.Text = Common.UpgradeUtility.ResourcesGetString(4563)
    End Sub

    ''' <summary>
    ''' Redraws only when scrolling ends, not on every step of a drag.
    ''' </summary>
    Private Sub vs1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                vs1_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the control arrays by hand. sou(0) and sou(1) stay Nothing so the two buttons sit at
    ''' positions 2 and 3, matching the Index tests in SOU_ClickEvent. It must run before any code
    ''' that uses sou or Fm_cmd.
    ''' </summary>
    Private Sub Initialize()

        Dim i As Integer

        For i = 0 To BPL_TBL.GetLength(0) - 1
            BPL_TBL(i).Initialize()
        Next i

        ReDim Fm_cmd(1)
        Fm_cmd(0) = _FM_cmd_0
        Fm_cmd(1) = _FM_cmd_1
        ReDim sou(3)
        sou(0) = Nothing
        sou(1) = Nothing
        sou(2) = _sou_2
        sou(3) = _sou_3
    End Sub
End Class
