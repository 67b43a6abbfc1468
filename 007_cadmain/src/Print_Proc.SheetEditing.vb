' Drives the drawing list on this print form: picking the output target, building a list of up to
' 100 drawings, and editing each drawing's layers, magnification, flags and offsets. Drawings live
' in module-level parallel arrays indexed by slot (WNAME, WBAI, WFLAG, WOFXY, WS_NO, WS_NM,
' WS_ZOK, WS_LAYER, WSCnt, Mount_Men), while one drawing's layers are edited in the scratch arrays
' T_SNO, T_SNM and T_SZOK. CMD_New or CMD_Edit sets EdtKind and calls ZumenDisp, which disables
' the form and opens the ZumenSet_FRM editor. Layer rows are edited through LayerList and the
' floating LayerCombo. CMD_Set writes the scratch data into slot TNO, and CMD_Cancel closes the
' editor and reapplies the output-target settings.
Option Strict Off
Option Explicit On

Imports Common.CaseUtility
Imports Common.ConversionUtility
Imports Common.DirectoryUtility
Imports Common.DrawingUtility
Imports Common.IOUtility
Imports Common.SystemUtility
Imports Common.UpgradeUtility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Runtime.InteropServices

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the chosen output target to the form. Index 0 sets OutPrinter and enables preview
    ''' and colour; index 1 clears OutPrinter and disables preview; index 2 shows SouAsLayer and
    ''' LayerNameAdd and disables the printer-only controls. Each path that does not fall back ends
    ''' by setting UpFlg and calling DispLayout. CMD_Cancel_Click calls this to restore the
    ''' per-target Enabled states after it re-enables every visible control.
    ''' </summary>
    Private Sub PutTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PutTarget.SelectedIndexChanged
        Call UsePaper_DrawBox(True, "A4*", False)
        PRI_MODE_GET_SET()
        ' Waku_Only is first placed beside SouAsLayer for index 2 and beside CheckPart_LND
        ' otherwise; the branches below place it again, so index 1 also ends up beside SouAsLayer.
        If PutTarget.SelectedIndex = 2 Then
            LayerNameAdd.Left = SouAsLayer.Left
            LayerNameAdd.Top = SouAsLayer.Top + SouAsLayer.Height + 5
            LayerNameAdd.Visible = True
            LayerNameAdd.Enabled = SouAsLayer.Checked
            Waku_Only.Location = Common.ControlUtility.AddMargin(SouAsLayer, Common.ControlUtility.MarginOption.Right, False)
        Else
            Waku_Only.Location = Common.ControlUtility.AddMargin(CheckPart_LND, Common.ControlUtility.MarginOption.Right, False)
        End If
        If PutTarget.SelectedIndex = 0 Then
            CMD_PRI.Text = ResourcesGetString(3791)
            CMD_COLOR.Text = ResourcesGetString(1766)
            CMD_PRE.Enabled = True
            box(0).Enabled = True
            CMD_COLOR.Enabled = True
            chkComment.Enabled = True
            Layer_TXT.Enabled = False
            chkLayout.Text = ResourcesGetString(6637)
            SouAsLayer.Visible = False
            OutPrinter = True
            LayerNameAdd.Visible = False
            Waku_Only.Location = Common.ControlUtility.AddMargin(CheckPart_LND, Common.ControlUtility.MarginOption.Right, False)
        ElseIf PutTarget.SelectedIndex = 1 Then
            CMD_PRI.Text = ResourcesGetString(962)
            CMD_COLOR.Text = ResourcesGetString(970)
            CMD_PRE.Enabled = False
            box(0).Enabled = False
            CMD_COLOR.Enabled = True
            chkComment.Enabled = True
            Layer_TXT.Enabled = False
            chkLayout.Text = ResourcesGetString(6637)
            SouAsLayer.Visible = False
            OutPrinter = False
            LayerNameAdd.Visible = False
            Waku_Only.Location = Common.ControlUtility.AddMargin(SouAsLayer, Common.ControlUtility.MarginOption.Right, False)
        Else
            Dim i As Integer = 71
            If MIRACLE_1.a1(i).Enabled = True Then
                CMD_PRI.Text = ResourcesGetString(8810) & " " & ResourcesGetString(8282)
                CMD_PRE.Enabled = False
                box(0).Enabled = False
                CMD_COLOR.Enabled = False
                chkComment.Enabled = False
                OutPrinter = False
                SouAsLayer.Visible = True
                chkLayout.Text = ResourcesGetString(9702)
                LayerNameAdd.Left = SouAsLayer.Left
                LayerNameAdd.Top = SouAsLayer.Top + SouAsLayer.Height + 5
                LayerNameAdd.Visible = True
                LayerNameAdd.Enabled = SouAsLayer.Checked
            Else
                ' Layer output requires MIRACLE_1.a1(71) to be enabled; otherwise the choice falls
                ' back to 0. Setting SelectedIndex re-enters this handler, which applies the
                ' printer settings, so this call then ends.
                PutTarget.SelectedIndex = 0
                LayerNameAdd.Visible = False
                Exit Sub
            End If
            ' Layer_TXT is editable only while SouAsLayer is unchecked, matching ZumenDisp and
            ' CMD_Set_Click, which read and write WS_LAYER only in that state.
            If Not SouAsLayer.Checked Then
                Layer_TXT.Enabled = True
            Else
                Layer_TXT.Enabled = False
            End If
        End If
        UpFlg = True
        DispLayout()
    End Sub

    ''' <summary>
    ''' Starts adding a drawing. The mouse button and whether a ZumenList row is selected choose
    ''' EdtKind, which CMD_Set_Click turns into an insert position: left with a selection gives 0
    ''' (after TNO), left without gives 1 (at the end), right with gives 2 (before TNO), right
    ''' without gives 3 (at slot 1). After the user confirms, ZumenDisp(0) opens an empty editor.
    ''' </summary>
    Private Sub CMD_New_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CMD_New.MouseDown
        Dim mymsg As String
        Dim IsItem As Boolean
        '************************************************************
        If ZumenCnt = 100 Then
            Beep()
            MsgBox(ResourcesGetString(3997))
            Exit Sub
        End If
        IsItem = IIf(ZumenList.SelectedItems.Count > 0, True, False)
        '************************************************************
        mymsg = ""
        CMD_Chenge.Checked = False
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If IsItem Then
                ' The message names the drawing at TNO, so TNO is taken to be the selected
                ' drawing.
                mymsg = WNAME(TNO) & ResourcesGetString(8269) & ResourcesGetString(1410)
                EdtKind = 0
            Else
                mymsg = ResourcesGetString(8271) & ResourcesGetString(8269) & ResourcesGetString(1410)
                EdtKind = 1
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            If IsItem Then
                mymsg = WNAME(TNO) & ResourcesGetString(8270) & ResourcesGetString(1410)
                EdtKind = 2
            Else
                mymsg = ResourcesGetString(3217) & ResourcesGetString(1410)
                EdtKind = 3
            End If
        End If
        ' Cancel leaves EdtKind set but opens nothing.
        If MsgBox(mymsg, vbOKCancel, ResourcesGetString(3615)) = vbCancel Then Exit Sub
        ZumenDisp(0)
    End Sub

    ''' <summary>
    ''' Opens the drawing editor. Every visible control on the form is disabled first so only the
    ''' editor panel stays usable until CMD_Cancel_Click re-enables them. An index above 0 loads
    ''' that drawing slot into the scratch arrays and editor controls; index 0 resets them to
    ''' defaults for a new drawing.
    ''' </summary>
    Private Sub ZumenDisp(ByVal index As Integer)
        Dim i As Integer
        Dim k As Integer
        Dim r As Double
        Dim ctl As System.Windows.Forms.Control
        For Each ctl In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = False
            End If
        Next
        If index > 0 Then
            LayCnt = WSCnt(index)
            ' Copies slots 0 to 40 of the drawing's layer table into the scratch arrays that
            ' LayerList edits.
            For i = 0 To 40 '短縮1996.01.14
                T_SNO(i) = WS_NO(i, index)
                T_SNM(i) = WS_NM(i, index)
                T_SZOK(i) = WS_ZOK(i, index)
            Next i
            Name_TXT.Text = WNAME(index)
            ' The magnification is looked up by value in DoubleList; if no entry equals WBAI times
            ' CommentFSize, IndexOf gives -1 and the combo shows no selection.
            BaiCombo.SelectedIndex = DoubleList.Values.ToList().IndexOf(CInt(WBAI(index) * CommentFSize))
            ' The first WFLAG character packs two choices as Sen + Hole * 3, the encoding
            ' CMD_Set_Click writes. For example a first character 5 gives HoleCombo 1 and SenCombo
            ' 2, while 0 to 2 give HoleCombo 0.
            r = Val(Strings.Left(WFLAG(index), 1))
            If r > 2 Then
                HoleCombo.SelectedIndex = r \ 3
            Else
                HoleCombo.SelectedIndex = 0
            End If
            r = r Mod 3
            SenCombo.SelectedIndex = CInt(r)
            ' Characters 2 to 4 are single digits for BuhinCombo, RatsuCombo and MirrorCombo; a
            ' missing character reads as 0 through Val, and a digit beyond the combo's items falls
            ' back to 0.
            k = Val(Mid(WFLAG(index), 2, 1))
            BuhinCombo.SelectedIndex = IIf(k >= BuhinCombo.Items.Count, 0, k)
            k = Val(Mid(WFLAG(index), 3, 1))
            RatsuCombo.SelectedIndex = IIf(k >= RatsuCombo.Items.Count, 0, k)
            k = Val(Mid(WFLAG(index), 4, 1))
            MirrorCombo.SelectedIndex = IIf(k >= MirrorCombo.Items.Count, 0, k)
            OFX_TXT.Text = CStr(WOFXY(0, index))
            OFY_TXT.Text = CStr(WOFXY(1, index))
            Call L_ListDisp()
            If SouAsLayer.Checked = False Then
                Layer_TXT.Text = Trim(WS_LAYER(index))
                Layer_TXT.Enabled = True
            Else
                Layer_TXT.Enabled = False
            End If

            LayerCombo.Visible = False
            ' SelectedIndex 0 is set first, then Mount_Men 0, 1 or 2 picks the text; any other
            ' value keeps item 0's text.
            PartCombo.SelectedIndex = 0
            If Mount_Men(index) = 0 Then PartCombo.Text = ResourcesGetString(8514)
            If Mount_Men(index) = 1 Then PartCombo.Text = "SMD" & ResourcesGetString(6167)
            If Mount_Men(index) = 2 Then PartCombo.Text = ResourcesGetString(9022)
        Else
            LayCnt = 0 '短縮1999.03.06
            ' Array.Clear with start 1 and length 40 empties slots 1 to 40; slot 0 keeps what it
            ' held.
            System.Array.Clear(T_SNO, 1, 40)
            System.Array.Clear(T_SNM, 1, 40)
            System.Array.Clear(T_SZOK, 1, 40)

            Name_TXT.Text = ""
            BaiCombo.SelectedIndex = 1
            SenCombo.SelectedIndex = 0
            BuhinCombo.SelectedIndex = 0
            RatsuCombo.SelectedIndex = 0
            MirrorCombo.SelectedIndex = 0
            HoleCombo.SelectedIndex = 0
            OFX_TXT.Text = CStr(0)
            OFY_TXT.Text = CStr(0)
            Call L_ListDisp()

            LayerCombo.Visible = False
            PartCombo.Text = ResourcesGetString(8514)
            Layer_TXT.Text = "0"
        End If
        ' The editor panel is centred on the form before it is brought to the front and shown.
        ZumenSet_FRM.Location = New System.Drawing.Point(CInt((Me.Width - ZumenSet_FRM.Width) / 2), CInt((Me.Height - ZumenSet_FRM.Height) / 2))
        ZumenSet_FRM.BringToFront()
        ZumenSet_FRM.Visible = True
    End Sub

    ''' <summary>
    ''' Validates the editor and stores it. The name must be non-empty and differ from every other
    ''' drawing's name, LayerList needs at least one row, and a typed magnification must lie from
    ''' 0.1 to 10. It then makes room according to EdtKind, writes every field to slot TNO and
    ''' closes the editor through CMD_Cancel_Click. A failed check exits with the editor still open.
    ''' </summary>
    Private Sub CMD_Set_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_Set.Click
        Dim r As Double
        Dim i, j, k As Integer
        Dim kl As Integer
        If Name_TXT.Text.Length = 0 Then '名称未入力の場合
            Beep()
            MsgBox(ResourcesGetString(3996))
            Exit Sub
        End If
        If ZumenCnt > 0 Then '図面が一枚でも有る場合
            For i = 1 To ZumenCnt
                If i <> TNO Or EdtKind <> 4 Then
                    ' When editing, the drawing at TNO is skipped so it can keep its own name; every
                    ' other drawing's name must differ.
                    If Name_TXT.Text = WNAME(i) Then
                        Beep()
                        MsgBox(ResourcesGetString(3898))
                        Exit Sub

                    End If
                End If
            Next
        End If

        If LayerList.Items.Count = 0 Then
            Beep()
            MsgBox(ResourcesGetString(3644))
            Exit Sub
        End If
        ' A negative SelectedIndex means the magnification was typed rather than chosen from the
        ' list.
        If BaiCombo.SelectedIndex < 0 Then
            r = Val(BaiCombo.Text)
            If r < 0.1 Or r > 10 Then
                Beep()
                MsgBox(ResourcesGetString(4958))
                BaiCombo.SelectedIndex = 1
                Exit Sub
            End If
        End If
        j = 0
        Select Case EdtKind
            Case 0
                j = TNO
            Case 1
                j = ZumenCnt
            Case 2
                j = TNO - 1
            Case 3
                j = 0
            Case 4
                j = -1
        End Select
        ' Every EdtKind except 4 inserts a slot. ZumenCnt grows by one, slots j+1 up to the old
        ' end move up one, and the new drawing lands in slot j+1. EdtKind 0 puts it after TNO, 1
        ' at the end, 2 at TNO and 3 at slot 1. For example, EdtKind 2 with TNO 5 gives j = 4,
        ' shifts slots 5 onward and writes slot 5.
        If j <> -1 Then
            ZumenCnt = ZumenCnt + 1
            For i = ZumenCnt To j + 1 Step -1
                WNAME(i) = WNAME(i - 1)
                WBAI(i) = WBAI(i - 1)
                WFLAG(i) = WFLAG(i - 1)
                WOS(i) = WOS(i - 1)
                WOFXY(0, i) = WOFXY(0, i - 1)
                WOFXY(1, i) = WOFXY(1, i - 1)
                For k = 1 To 40
                    WS_ZOK(k, i) = WS_ZOK(k, i - 1)
                    WS_NM(k, i) = WS_NM(k, i - 1)
                    WS_NO(k, i) = WS_NO(k, i - 1)
                Next k
                WSCnt(i) = WSCnt(i - 1)
                WS_LAYER(i) = WS_LAYER(i - 1)
                Mount_Men(i) = Mount_Men(i - 1)
            Next
            ' TNO now points at the newly opened slot, so the writes below fill it; with EdtKind 4
            ' TNO stays on the drawing being edited.
            TNO = CShort(j + 1)
        End If
        ' WSCnt records how many LayerList rows are in use, while all 40 scratch slots are copied
        ' regardless.
        WSCnt(CInt(TNO)) = LayerList.Items.Count
        For kl = 1 To 40 '短縮1996.01.14
            WS_NO(kl, CInt(TNO)) = T_SNO(kl)
            WS_NM(kl, CInt(TNO)) = T_SNM(kl)
            WS_ZOK(kl, TNO) = T_SZOK(kl)
        Next kl
        '整理番号
        WNAME(TNO) = Name_TXT.Text
        '倍率
        If BaiCombo.SelectedIndex >= 0 Then
            ' A chosen entry is stored as its DoubleList value divided by 10; a typed value is
            ' stored as typed.
            WBAI(TNO) = DoubleList.Item(BaiCombo.SelectedItem) / 10.0
        Else
            r = Val(BaiCombo.Text)
            If r < 0.1 Or r > 10 Then
                Beep()
                MsgBox(ResourcesGetString(4958))
                BaiCombo.SelectedIndex = 1
                Exit Sub
            End If
            WBAI(TNO) = r
        End If
        '方向
        j = SenCombo.SelectedIndex
        j = j + HoleCombo.SelectedIndex * 3
        WFLAG(CInt(TNO)) = CStr(j) & CStr(BuhinCombo.SelectedIndex) & CStr(RatsuCombo.SelectedIndex) & CStr(MirrorCombo.SelectedIndex)

        ' Val reads the leading number of the text, so an empty or non-numeric box stores 0.
        WOFXY(0, CInt(TNO)) = CSng(Val(OFX_TXT.Text))
        WOFXY(1, CInt(TNO)) = CSng(Val(OFY_TXT.Text))
        ' Z_ListDisp runs before WS_LAYER and Mount_Men are written for this slot.
        Call Z_ListDisp()
        If SouAsLayer.Checked = False Then
            WS_LAYER(CInt(TNO)) = Trim(Layer_TXT.Text)
        End If
        '取付
        If Trim(PartCombo.Text) = ResourcesGetString(8514) Then Mount_Men(TNO) = 0
        ' PartCombo text is matched against the same three strings ZumenDisp uses; text matching
        ' none keeps the value already in the slot, which for an inserted slot is a copy of its
        ' lower neighbour.
        If Trim(PartCombo.Text) = "SMD" & ResourcesGetString(6167) Then Mount_Men(TNO) = 1
        If Trim(PartCombo.Text) = ResourcesGetString(9022) Then Mount_Men(TNO) = 2
        ' Closing through CMD_Cancel_Click also re-enables the form and reapplies the output
        ' target.
        CMD_Cancel_Click(CMD_Set, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Closes the drawing editor. The panel is hidden before the loop so the re-enable pass skips
    ''' it. The loop enables every visible control, including ones the output target had disabled,
    ''' so PutTarget_SelectedIndexChanged is called to disable those again. Layout is suspended for
    ''' the whole change.
    ''' </summary>
    Private Sub CMD_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_Cancel.Click
        Dim ctl As System.Windows.Forms.Control
        ZumenSet_FRM.Visible = False
        Me.SuspendLayout()
        For Each ctl In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = True
            End If
        Next

        PutTarget_SelectedIndexChanged(PutTarget, New System.EventArgs())
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Remembers the selected row in LLNO and floats LayerCombo over that row's second column: the
    ''' list origin plus the item's position plus the width of column 0.
    ''' </summary>
    Private Sub LayerList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerList.SelectedIndexChanged
        If LayerList.SelectedItems.Count = 0 Then Exit Sub
        LLNO = CShort(LayerList.SelectedItems.Item(0).Index)
        LayerCombo.Location = LayerList.Location
        LayerCombo.Left = LayerCombo.Left + LayerList.SelectedItems.Item(0).Position.X
        LayerCombo.Top = LayerCombo.Top + LayerList.SelectedItems.Item(0).Position.Y
        LayerCombo.Left = LayerCombo.Left + LayerList.Columns(0).Width
        LayerCombo.Visible = True
    End Sub

    ''' <summary>
    ''' Applies LayerCombo's choice to row LLNO. List rows count from 0 and the scratch arrays from
    ''' 1, so row LLNO maps to slot LLNO + 1.
    ''' </summary>
    Private Sub LayerCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerCombo.SelectedIndexChanged
        Dim i As Integer
        ' The delete entry removes the row, shifts the later slots down by one and resets slot 40;
        ' for example deleting row 2 moves slots 4 to 40 into slots 3 to 39.
        If LayerCombo.SelectedItem.ToString = ResourcesGetString(4523) Then '-- 削除 --
            LayerList.Items(LLNO).Remove()
            For i = LLNO + 1 To 39
                T_SNO(i) = T_SNO(i + 1)
                T_SNM(i) = T_SNM(i + 1)
                T_SZOK(i) = T_SZOK(i + 1)
            Next i
            T_SNO(40) = 0
            T_SNM(40) = CStr(0)
            T_SZOK(40) = 0
        Else
            ' The combo index is used as an index into LayerTotalList, so the combo items must be
            ' in the same order. The key becomes the layer number, which CShort needs to be
            ' numeric. The value becomes the name, and T_SZOK is looked up from that name through
            ' GetLayerZnoFromName.
            LayerList.Items.Item(LLNO).Text = LayerTotalList.ElementAt(LayerCombo.SelectedIndex).Key
            LayerList.Items.Item(LLNO).SubItems(1).Text = LayerTotalList.ElementAt(LayerCombo.SelectedIndex).Value
            T_SNO(CInt(LLNO + 1)) = CShort(LayerList.Items.Item(LLNO).Text)
            T_SNM(CInt(LLNO + 1)) = LayerList.Items.Item(LLNO).SubItems(1).Text
            T_SZOK(CInt(LLNO + 1)) = DataSetLibrary.DataSet.Instance.Atr.GetLayerZnoFromName(T_SNM(CInt(LLNO + 1)))
        End If
        LayerCombo.Visible = False
    End Sub

    ''' <summary>
    ''' Last full "number:name" text seen in LayerCombo, meaning a colon after the first character;
    ''' it is restored when Enter finds the typed number invalid or unknown.
    ''' </summary>
    Private fw As String = ""

    ''' <summary>
    ''' Limits typing in LayerCombo to digits and editing keys and, on Enter, resolves the typed
    ''' layer number to an item. Other keys are swallowed by setting e.Handled. The character code
    ''' is compared with Keys values, so Back and Enter match their characters, and Keys.Delete, 46,
    ''' matches the '.' character. Runtime errors jump to L1 and are shown in a message box.
    ''' </summary>
    Private Sub LayerCombo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LayerCombo.KeyPress
        Dim st As Short
        Dim sp As Short
        Dim no1 As Short
        Dim no2 As Short
        Dim s2 As String
        Dim key As Integer = AscW(e.KeyChar)
        On Error GoTo L1
        If InStr(1, LayerCombo.Text, ":") > 1 Then
            fw = LayerCombo.Text
        End If
        Select Case key
            Case System.Windows.Forms.Keys.Delete
            Case System.Windows.Forms.Keys.Back '最後に押されたキーが ユーザーがBackspaceキーを押した
            Case System.Windows.Forms.Keys.ShiftKey
            Case Asc("0") To Asc("9")
            Case System.Windows.Forms.Keys.Enter
                ' On Enter the number is the text before a colon, so "12:abc" becomes "12". A
                ' colon past position 4, or colon-free text longer than 3 characters, is rejected
                ' at L0. The number must then pass Range with 1 and 255.
                st = InStr(1, LayerCombo.Text, ":")
                If st > 4 Then GoTo L0
                If st > 1 Then
                    LayerCombo.Text = Strings.Left(LayerCombo.Text, st - 1)
                End If
                If LayerCombo.Text.Length > 3 And InStr(1, LayerCombo.Text, ":") < 2 Then GoTo L0
                no1 = CShort(Val(LayerCombo.Text))
                If Not Range(no1, 1, 255) Then GoTo L0
                ' Each item's number is its text before the colon, or the whole item when there is
                ' none. The first item with the same number is taken and applied as if it had been
                ' picked from the list.
                For st = 0 To LayerCombo.Items.Count - 1
                    s2 = GetItemString(LayerCombo, st)
                    sp = InStr(1, s2, ":")
                    If sp < 2 Then
                        no2 = CShort(Val(s2))
                    Else
                        no2 = CShort(Val(Strings.Left(s2, sp - 1)))
                    End If
                    If no1 = no2 Then
                        LayerCombo.Text = s2
                        Call LayerCombo_SelectedIndexChanged(LayerCombo, New System.EventArgs())
                        Exit For
                    End If
                Next st
                ' The loop leaves st equal to Items.Count only when no item matched.
                If st >= LayerCombo.Items.Count Then
                    MsgBox(ResourcesGetString(4741), 0, ResourcesGetString(1562))
                    LayerCombo.Text = fw
                    System.Windows.Forms.Application.DoEvents()
                    LayerCombo.Focus()
                End If
            Case Else
                e.Handled = True
        End Select
        Exit Sub
L0:
        MsgBox(ResourcesGetString(4557), 0, ResourcesGetString(1562))
        LayerCombo.Text = fw
        System.Windows.Forms.Application.DoEvents()
        LayerCombo.Focus()
        Exit Sub
L1:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(6143))
    End Sub

    ''' <summary>
    ''' Adds a blank layer row, up to 40 rows to match scratch slots 1 to 40. Selecting the new row
    ''' raises LayerList_SelectedIndexChanged, which shows LayerCombo over it; the row's scratch
    ''' slot is filled once a layer is chosen.
    ''' </summary>
    Private Sub CMD_LayAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_LayAdd.Click
        If LayerList.Items.Count = 40 Then
            Beep()
            MsgBox(ResourcesGetString(4570))
            Exit Sub
        End If
        Dim lv As System.Windows.Forms.ListViewItem = LayerList.Items.Add("")
        lv.SubItems.Add("")
        LLNO = CShort(lv.Index)
        LayerList.EnsureVisible(LLNO)
        lv.Selected = True
    End Sub

    ''' <summary>
    ''' Deletes row LLNO and shifts the scratch slots the same way as LayerCombo's delete entry; an
    ''' LLNO outside the rows is ignored.
    ''' </summary>
    Private Sub CMD_LayDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_LayDel.Click
        Dim st As Integer
        If LLNO < 0 Or LLNO >= LayerList.Items.Count Then Exit Sub
        LayerCombo.Visible = False
        LayerList.Items.RemoveAt(LLNO)
        For st = LLNO + 1 To 39
            T_SNO(st) = T_SNO(st + 1)
            T_SNM(st) = T_SNM(st + 1)
            T_SZOK(st) = T_SZOK(st + 1)
        Next st
        T_SNO(40) = 0
        T_SNM(40) = CStr(0)
        T_SZOK(40) = 0
    End Sub

    ''' <summary>
    ''' Opens the editor on the current drawing with EdtKind 4, which makes CMD_Set_Click overwrite
    ''' slot TNO in place and skip it in the name check; TNO 0 means no drawing is current.
    ''' </summary>
    Private Sub CMD_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_Edit.Click
        CMD_Chenge.Checked = False
        If TNO > 0 Then
            EdtKind = 4
            ZumenDisp(TNO)
        Else
            Beep()
            MsgBox(ResourcesGetString(5637), 0 + 0, ResourcesGetString(3797))
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected drawing. Z_ListDel runs before ZumenCnt is decremented, so it still
    ''' sees the old count.
    ''' </summary>
    Private Sub CMD_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_Del.Click
        CMD_Chenge.Checked = False
        If ZumenList.SelectedItems.Count < 1 Then Exit Sub
        ZumenList.SelectedItems.Item(0).Remove()
        Z_ListDel()
        Call ZumenList.SelectedItems.Clear()
        ZumenCnt = ZumenCnt - 1
    End Sub

    ''' <summary>
    ''' Applies one magnification and offset pair to every drawing from 1 to ZumenCnt. A typed
    ''' magnification must be from 0.1 to CommentFSize, and an empty offset box leaves that offset
    ''' of each drawing unchanged.
    ''' </summary>
    Private Sub Cmd_ListAllSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_ListAllSet.Click
        Dim a As Single
        Dim i As Integer
        If LBAICombo.SelectedIndex >= 0 Then
            a = DoubleList.Item(LBAICombo.SelectedItem) / 10.0
        Else
            a = Val(LBAICombo.Text)
            If a < 0.1 Or a > CommentFSize Then
                Beep()
                MsgBox(ResourcesGetString(4958), 0 + 0, ResourcesGetString(3797))
                Exit Sub
            End If
        End If
        For i = 1 To ZumenCnt
            WBAI(i) = a
            If LOFX.Text <> "" Then WOFXY(0, i) = CSng(Val(LOFX.Text))
            If LOFY.Text <> "" Then WOFXY(1, i) = CSng(Val(LOFY.Text))
        Next i
        Call DispLayout()
    End Sub

    ''' <summary>
    ''' Same as Cmd_ListAllSet_Click but only for drawing TNO; TNO 0 means none is current, and only
    ''' a message is shown.
    ''' </summary>
    Private Sub CMD_ListSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_ListSet.Click
        If TNO > 0 Then
            Dim a As Single
            If LBAICombo.SelectedIndex >= 0 Then
                WBAI(TNO) = DoubleList.Item(LBAICombo.SelectedItem) / 10.0
            Else
                a = Val(LBAICombo.Text)
                If a < 0.1 Or a > CommentFSize Then
                    Beep()
                    MsgBox(ResourcesGetString(4958), 0 + 0, ResourcesGetString(3797))
                    Exit Sub
                End If
                WBAI(TNO) = a
            End If
            If LOFX.Text <> "" Then WOFXY(0, CInt(TNO)) = CSng(Val(LOFX.Text))
            If LOFY.Text <> "" Then WOFXY(1, CInt(TNO)) = CSng(Val(LOFY.Text))
            Call DispLayout()
        Else
            MsgBox(ResourcesGetString(3990))
        End If
    End Sub

    ''' <summary>
    ''' Shared paint handler for the five IM panels. The sender's position in IM is looked up in
    ''' CurrentIMPanel, and its DcdPtr is drawn onto the panel's Graphics; 0 means no entry, so
    ''' nothing is drawn. Painting is skipped while IsInitialize is set.
    ''' </summary>
    Private Sub _IM_0_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _IM_4.Paint, _IM_3.Paint, _IM_2.Paint, _IM_1.Paint, _IM_0.Paint
        If IsInitialize Then
            Exit Sub
        End If
        Dim index As Integer = Common.CollectionUtility.GetSelectedIndex(sender, IM)
        Dim Dd_Ptr_Re As Single = RePaintIMPanel(index)
        If Dd_Ptr_Re = 0 Then
            Exit Sub
        End If
        DISP_BH_to_IM9(1, Dd_Ptr_Re, e.Graphics)
    End Sub

    ''' <summary>
    ''' Same as the IM handler, for the IM0 panels and CurrentIM0Panel.
    ''' </summary>
    Private Sub _IM0_0_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _IM0_4.Paint, _IM0_3.Paint, _IM0_2.Paint, _IM0_1.Paint, _IM0_0.Paint
        If IsInitialize Then
            Exit Sub
        End If
        Dim index As Integer = Common.CollectionUtility.GetSelectedIndex(sender, IM0)
        Dim Dd_Ptr_Re As Single = RePaintIM0Panel(index)
        If Dd_Ptr_Re = 0 Then
            Exit Sub
        End If
        DISP_BH_to_IM9(1, Dd_Ptr_Re, e.Graphics)
    End Sub

    ''' <summary>
    ''' Returns the DcdPtr of the first CurrentIMPanel entry whose Index equals myindex. With no
    ''' match the function ends without Return and gives the Single default 0, which the paint
    ''' handlers treat as nothing to draw.
    ''' </summary>
    Private Function RePaintIMPanel(ByVal myindex As Single) As Single
        For i As Integer = 0 To CurrentIMPanel.Count - 1
            If myindex = CurrentIMPanel(i).Index Then Return CurrentIMPanel(i).DcdPtr
        Next
    End Function
    ''' <summary>
    ''' Same lookup over CurrentIM0Panel, with 0 again meaning no match.
    ''' </summary>
    Private Function RePaintIM0Panel(ByVal myindex As Single) As Single
        For i As Integer = 0 To CurrentIM0Panel.Count - 1
            If myindex = CurrentIM0Panel(i).Index Then Return CurrentIM0Panel(i).DcdPtr
        Next
    End Function

End Class
