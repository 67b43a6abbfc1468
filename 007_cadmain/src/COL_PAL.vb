' Presents one of three panels, chosen at load. When MENU_code is 85 it lists the layers flagged
' in TF_IX six rows at a time and switches each row on or off for display group GG by flipping one
' bit in GS_SW. When wx(13) is not 123 it shows a twelve-swatch palette; a click stores COL_NO and
' paints the line or fill sample on MIRACLE_1. Otherwise it picks or builds a layer name for layer
' S_NO, recording its code in S_ZOK and its text in S_ZOKNM. While open it locks the main menus
' and marks mini window 11 as shown; closing undoes both.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBPRJ = Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.BoadConst
Imports DataSetLibrary.BoadWork

Friend Class COL_PAL
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set in one of two ways: to the name's position in SOU_NAME when an existing name is picked,
    ''' or to INS_SW*30 + typed number when a name is built from a marker item.
    ''' </summary>
    Private S_ZOK As Short 'SOU_MENUから呼出時に使用
    Private S_ZOKNM As String
    ''' <summary>
    ''' Number-entry mode for NOIN: 5 asks for a new layer number (1 to 255), 4 for a name number (1
    ''' to 198), 1 to 3 for a number from 1 to 30, and 0 means no marker is pending.
    ''' </summary>
    Private INS_SW As Short
    ''' <summary>
    ''' first_sw becomes 1 on the first accepted keystroke after Enter or Escape, and at that moment
    ''' back_text captures the NOIN text, so Escape or a rejected entry can put the previous value
    ''' back.
    ''' </summary>
    Private first_sw As Short
    Private back_text As String
    ''' <summary>
    ''' Layer number the name is for, either typed in mode 5 or looked up from the main window's
    ''' current layer text.
    ''' </summary>
    Private S_NO As Short
    ''' <summary>
    ''' Row positions from 1 upward map to layer numbers in TF_IX order; GS_SW holds the
    ''' display-group bits at the same positions, and a set bit makes vs1_Change paint the row
    ''' black.
    ''' </summary>
    Private GS_NO() As Short
    Private GS_SW() As Short
    ''' <summary>
    ''' Group number whose bit, 2^(GG-1), is read by ON_OFF_CHK and written by the display buttons
    ''' and row clicks.
    ''' </summary>
    Private GG As Short
	'-- 表示層群の設定
    Sub GSOU_SET()
        ' Packs every TF_IX entry with flg = 1 into positions 1, 2, 3 and so on, keeping its
        ' number and GSou bits. The arrays have SOU_NO_MAX+1 slots, so the count of flagged
        ' entries must stay within that.
        Dim I0, I9 As Short
        ReDim GS_NO(SOU_NO_MAX + 1)
        ReDim GS_SW(SOU_NO_MAX + 1)
        I9 = 0
        For I0 = 1 To 255
            If TF_IX(I0).flg = 1 Then
                I9 = I9 + 1
                GS_NO(I9) = I0
                GS_SW(I9) = TF_IX(I0).GSou
            End If
        Next

        ' The form shows six rows. The scroll value can reach Maximum - LargeChange + 1, which
        ' equals SOU_NO_MAX - 6. For example, with 10 layers the value runs 0 to 4, and the last
        ' window shows layers 5 to 10.
        If SOU_NO_MAX > 6 Then
            vs1.Maximum = (SOU_NO_MAX - 6) + vs1.LargeChange - 1
            vs1.Visible = True
        End If
    End Sub
	''' <summary>
	''' Sets RT to zero when the GG bit of GS_SW(J0) is clear and to that bit's value when it is
	''' set. vs1_Change shows a row's colours only when RT is zero.
	''' </summary>
	Sub ON_OFF_CHK(ByRef J0 As Short, ByRef RT As Short)
		Dim WW, WK As Short
		WW = 2 ^ (GG - 1)
		WK = GS_SW(J0)
        RT = WW And WK
	End Sub
	
    ''' <summary>
    ''' Each swatch index n is painted QBColor(n+1) at load, so the click shows the same colour. For
    ''' example, c(8) was painted with QBColor(9), and clicking it sets COL_NO = 8 and paints
    ''' QBColor(9) on the sample. wx(8) = 1 selects the line sample L; any other value selects the
    ''' fill sample F.
    ''' </summary>
    Private Sub c_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles c.Click
        Dim Index As Short = c.GetIndex(eventSender)

        COL_NO = CType((Index), Short)  '- 251007 -
        If wx(8) = 1 Then
            MIRACLE_1.L.BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(COL_NO + 1)))
        Else
            MIRACLE_1.F.BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(COL_NO + 1)))
        End If

    End Sub
    Private Sub c_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles c.MouseMove
        Dim button As Short = eventArgs.Button \ &H100000
        Dim shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim Index As Short = c.GetIndex(eventSender)

        ' The hint text follows the same line or fill choice that c_Click uses.
        If wx(8) = 1 Then
            Call MSG_DISP(82)
        Else
            Call MSG_DISP(92)
        End If

    End Sub
	''' <summary>
	''' COL_NO = -1 tells the caller that no colour was chosen. In naming mode (wx(13) = 123) the
	''' main window's layer entry at wx(9) is also unchecked.
	''' </summary>
	Private Sub CMD_CAN_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_CAN.Click
        COL_NO = -1
        Call MENU_LOCK_OFF()
        If wx(13) = 123 Then
            MIRACLE_1.sou(wx(9)).Checked = False
        End If

        MIRACLE_1.F.Visible = False
        MIRACLE_1.L.Visible = False

        ' Brings back the main window's layer scrollbar only when there are more layers than its
        ' yoko_sw_maxno+1 threshold.
        If SOU_NO_MAX >= yoko_sw_maxno + 1 Then MIRACLE_1.vs1.Visible = True

        Me.Close()
    End Sub
    Private Sub CMD_CAN_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CMD_CAN.MouseMove
        ' The OK and Cancel hints use different message codes in naming mode and in the other
        ' modes.
        If wx(13) = 123 Then
            Call MSG_DISP(86)
        Else
            Call MSG_DISP(84)
        End If

    End Sub
    Private Sub CMD_OK_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CMD_OK.MouseMove
        If wx(13) = 123 Then
            Call MSG_DISP(85)
        Else
            Call MSG_DISP(83)
        End If

    End Sub
    ''' <summary>
    ''' Sets the GG bit for every layer, then repaints the visible rows so they all show black.
    ''' </summary>
    Private Sub DISP_OFF_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DISP_OFF.Click
        Dim I0 As Short

        For I0 = 1 To SOU_NO_MAX
            GS_SW(I0) = GS_SW(I0) Or (2 ^ (GG - 1))
        Next
        Call vs1_Change(0)
    End Sub
    Private Sub DISP_ON_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DISP_ON.Click
        Dim I0 As Short

        For I0 = 1 To SOU_NO_MAX
            ' Clears the GG bit with the mask 255 - bit, which also drops any bits above the
            ' eighth. For example, GG = 3 gives the mask 251.
            GS_SW(I0) = GS_SW(I0) And (255 - (2 ^ (GG - 1)))
        Next
        Call vs1_Change(0)
    End Sub
    ''' <summary>
    ''' Sets up in a fixed order: strings and charset, position next to MIRACLE_1's yoko panel,
    ''' topmost style and menu lock, and only then the mode branches, each of which exits early.
    ''' </summary>
    Private Sub COL_PAL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim i As Single
        Dim J1 As Single
        Dim a_name_make(SOU_NO_MAX) As String
        Dim MID_BACK As Single
        Dim S1 As String

        COL_PAL_InitString()

        Call SetCharset(Me)

        '   表示メニューからの呼出時 20/02/18

        Me.Location = New System.Drawing.Point(MIRACLE_1.Right - MIRACLE_1.yoko.Width - Me.Width, MIRACLE_1.ue.Bottom)

        ' SWP_NOSIZE and SWP_NOMOVE keep the size and location set just above, so this call only
        ' changes the Z-order and shows the window.
        Common.SystemUtility.SetWindowPos(Me, Common.SystemUtility.HWND_Flag.HWND_TOPMOST, 0, 0, 0, 0, Common.SystemUtility.SWP_Flag.SWP_NOSIZE Or Common.SystemUtility.SWP_Flag.SWP_NOMOVE Or Common.SystemUtility.SWP_Flag.SWP_SHOWWINDOW)
        mini_win_ON(11) = ShowStatus.Show
        Call MENU_LOCK_ON()

        ' Display-group mode: shrinks the form to its group frame, fills GS_NO and GS_SW, and
        ' realigns the form after the width change.
        If MENU_code = 85 Then
            Frame1.Top = -8
            Me.Width = 330
            Me.Height = 273
            Call GSOU_SET()

            Me.Left = MIRACLE_1.Right - MIRACLE_1.yoko.Width - Me.Width
            Me.Text = Common.UpgradeUtility.ResourcesGetString(5741)
            Exit Sub
        End If

        S_ZOK = 0
        S_ZOKNM = ""
        INS_SW = 0
        first_sw = 0
        back_text = ""

        ' Palette mode: c(0) and c(8) are designed into the form, and copies 1 to 5 and 9 to 13
        ' are loaded beside them. This gives two rows of six, each swatch 1.2 widths to the right
        ' of the one before.
        If wx(13) = 123 Then
        Else
            Me.SOU.Visible = False
            Me.c(0).Visible = True      'Label
            Me.c(8).Visible = True      'Label
            Me.c(0).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(1)))
            Me.c(8).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(9)))

            For i = 1 To 5
                Me.c.Load(CShort(i))    'Label
                Me.c.Load(CShort(i + 8))    'Label
                Me.c(i).Top = Me.c(i - 1).Top
                Me.c(i).Left = Me.c(i - 1).Left + (Me.c(i - 1).Width * 1.2)
                Me.c(i).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(i + 1)))
                Me.c(i).Visible = True
                Me.c(i + 8).Top = Me.c(i + 7).Top
                Me.c(i + 8).Left = Me.c(i + 7).Left + (Me.c(i + 7).Width * 1.2)
                Me.c(i + 8).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(i + 9))
                Me.c(i + 8).Visible = True
            Next i

            COL_NO = -1
            Exit Sub
        End If

        ' Naming mode continues from here.
        Me.Text = Common.UpgradeUtility.ResourcesGetString(4571)

        '   層名称の選択 & カラー設定
        For i = 1 To SOU_NO_MAX
            ' Keeps the text after the first colon. For example, "3:WALL" gives MID_BACK = 2 and
            ' yields "WALL". Text with no colon is kept whole.
            S1 = ACT_SOU_NAME(i)

            MID_BACK = InStr(1, S1, ":")
            a_name_make(i) = Mid(S1, MID_BACK + 1, Len(S1) - MID_BACK)
        Next i

        ' Adds each SOU_NAME entry to the list unless it is empty or already used by an active
        ' layer. The GoTo skips to the next name.
        For J1 = 1 To SOU_NAME_MAX
            For i = 1 To SOU_NO_MAX
                If ((a_name_make(i) = SOU_NAME(J1)) Or (SOU_NAME(J1) = "")) Then GoTo Jeship2goon
            Next i

            SOU.Items.Add((SOU_NAME(J1)))
Jeship2goon:

        Next J1

        ' An empty layer text on the main window means a new layer, so a number from 1 to 255 is
        ' asked for first (INS_SW = 5), and OK stays hidden until a name is set.
        If MIRACLE_1.sou(wx(9)).Text = "" Then
            Me.SOU.Visible = False
            Me.S_HANI.Text = "１～255"
            Me.NO_IN.Top = (8)
            Me.NO_IN.Text = Common.UpgradeUtility.ResourcesGetString(5965)
            INS_SW = 5
            Me.NO_IN.Visible = True
            Me.CMD_OK.Visible = False
            Me.NOIN.Text = " "
            Me.NOIN.Focus()
        Else
            S_NO = GetLayerNoBT(MIRACLE_1.sou(wx(9)).Text)
        End If
    End Sub
    Private Sub COL_PAL_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim button As Short = eventArgs.Button \ &H100000
        Dim shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Call MSG_DISP(999) '- 251007 -
    End Sub
    ''' <summary>
    ''' Runs after Cancel as well as any other close, so display-group mode always resets MENU_code
    ''' to 999 here.
    ''' </summary>
    Private Sub COL_PAL_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mini_win_ON(11) = ShowStatus.Hide

        If MENU_code = 85 Then
            MENU_code = 999
            Call MSG_DISP(999) '- 250924 -
        End If

        Call MENU_LOCK_OFF()

        Call MENU_NAME_DISP()
    End Sub
    Private Sub NOIN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NOIN.Enter
        NOIN.SelectionStart = 0
        NOIN.SelectionLength = Len(NOIN.Text)
    End Sub
    ''' <summary>
    ''' Escape restores only after an edit has saved back_text. It also clears first_sw, so the next
    ''' keystroke saves a fresh snapshot.
    ''' </summary>
    Private Sub NOIN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles NOIN.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call key_in_proc(KeyCode, Shift)
        Dim S_TEXT As String

        S_TEXT = NOIN.Text

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Len(back_text) > 0 Then
                NOIN.Text = back_text
                NOIN.SelectionStart = 0
                NOIN.SelectionLength = Len(NOIN.Text)
                first_sw = 0
                Exit Sub
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter validates and applies the typed number according to INS_SW. Other keys pass through
    ''' MOJI_CHECK, and the first accepted key saves the text for undo.
    ''' </summary>
    Private Sub NOIN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles NOIN.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		Dim i, MID_BACK As Single
		Dim NUN As Short
        Dim RT As Short
        Dim S1 As String
        If KeyAscii = 13 Then
            KeyAscii = 0
            first_sw = 0

            ' More than four characters is rejected before Val, so NUN never exceeds 9999 and fits
            ' in a Short.
            If Len(NOIN.Text) > 4 Then GoTo ERR_KEY
            NUN = Val(NOIN.Text)

            ' Mode 0 also falls under INS_SW < 4, so it uses the 1 to 30 range.
            If INS_SW = 5 Then  '新規登録
                If (NUN < 1 Or NUN > 255) Then GoTo ERR_KEY
            ElseIf INS_SW = 4 Then  '新規名称
                If (NUN < 1 Or NUN > 198) Then GoTo ERR_KEY
            ElseIf INS_SW < 4 Then
                If (NUN < 1 Or NUN > 30) Then GoTo ERR_KEY
            End If

            If INS_SW = 5 Then  '新規番号 No

                ' A number whose TF_IX entry is already flagged is refused with a message.
                ' Otherwise the form moves on to name selection with the range label set for name
                ' numbers.
                If TF_IX(NUN).flg = 1 Then
                    MsgboxS(Common.UpgradeUtility.ResourcesGetString(4747), 0, Common.UpgradeUtility.ResourcesGetString(5951))
                    GoTo ERR_KEY
                End If
                S_NO = NUN
                Me.R_NO.Text = CStr(NUN)
                Me.SOU.Visible = True
                Me.R_NO.Visible = True
                Me.S_HANI.Text = "１～198"
                Me.NO_IN.Top = (40)
                Me.NO_IN.Text = Common.UpgradeUtility.ResourcesGetString(5969)
                INS_SW = 0
                Me.NO_IN.Visible = False
                Me.NOIN.Text = " "
            Else    '名称追加／削除
                ' Forms the name as the selected marker text plus a space and the number. The name
                ' is rejected if any active layer already has it after its colon prefix.
                SOU.Text = SOU.Text & " " & CStr(NUN)
                Me.NO_IN.Visible = False
                For i = 1 To SOU_NO_MAX
                    S1 = ACT_SOU_NAME(i)

                    MID_BACK = InStr(1, S1, ":")
                    S1 = Mid(S1, MID_BACK + 1, Len(S1) - MID_BACK)

                    If S1 = Me.SOU.Text Then
                        Me.CMD_CAN.Visible = True
                        Me.CMD_OK.Visible = False
                        Me.SOU.Text = Common.UpgradeUtility.ResourcesGetString(4469)
                        Me.ERR_msg1.Visible = True
                        GoTo EventExitSub
                    Else
                        Me.ERR_msg1.Visible = False
                    End If
                Next i

                Me.NO_IN.Visible = False
                Me.CMD_CAN.Visible = True
                Me.CMD_OK.Visible = True
                S_ZOKNM = Me.SOU.Text
                ' For example, marker 2 with number 5 gives 65, and marker 4 with 198 gives 318.
                S_ZOK = INS_SW * 30 + NUN
                INS_SW = 0
            End If
            GoTo EventExitSub
ERR_KEY:
            Beep()
            Me.NOIN.Text = back_text
        Else
            ' A negative RT from MOJI_CHECK rejects the character. Only the first accepted key
            ' after Enter or Escape refreshes back_text.
            RT = 0
            MOJI_CHECK(KeyAscii, RT)
            If RT < 0 Then
                KeyAscii = 0
                GoTo EventExitSub
            ElseIf first_sw <> 0 Then
                GoTo EventExitSub
            End If
            back_text = Me.NOIN.Text
            first_sw = 1
        End If
EventExitSub:
        ' A zero KeyAscii marks the key as handled, so Enter and rejected characters never reach
        ' the text box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Clicking a colour cell, number or name in a row is routed to SNM_Click with that row's SNM
    ''' control, so every part of a row behaves the same.
    ''' </summary>
    Private Sub SCOL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SCOL.Click
        Dim Index As Short = SCOL.GetIndex(eventSender)
        Call SNM_Click(SNM.Item(Index), New System.EventArgs())
    End Sub
    Private Sub SCOL1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SCOL1.Click
        Dim Index As Short = SCOL1.GetIndex(eventSender)
        Call SNM_Click(SNM.Item(Index), New System.EventArgs())
    End Sub
    ''' <summary>
    ''' The row index plus the scroll value plus one gives the layer position. For example, with
    ''' vs1.Value = 3, row 2 is position 6. Empty rows beyond SOU_NO_MAX are ignored.
    ''' </summary>
    Private Sub SNM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SNM.Click
		Dim Index As Short = SNM.GetIndex(eventSender)
		Dim YY, n1 As Short
		n1 = Val(SNO(Index).Text)

        YY = Index + Me.vs1.Value + 1
        If YY > SOU_NO_MAX Then Exit Sub
        ' A black row has its GG bit set, so XOR clears it and restores the layer's own line and
        ' fill colours. Any other row is blackened and has the bit set.
        If (System.Drawing.ColorTranslator.ToOle(SCOL(Index).BackColor) = 0) Then
            SCOL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(TF_IX(n1).L_col)
            SCOL1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(TF_IX(n1).F_Col)
            GS_SW(YY) = GS_SW(YY) Xor (2 ^ (GG - 1))
        Else
            SCOL(Index).BackColor = System.Drawing.Color.Black
            SCOL1(Index).BackColor = System.Drawing.Color.Black
            GS_SW(YY) = GS_SW(YY) Or (2 ^ (GG - 1))
        End If
	End Sub
	Private Sub SNO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SNO.Click
        Dim Index As Short = SNO.GetIndex(eventSender)
        Call SNM_Click(SNM.Item(Index), New System.EventArgs())
        Exit Sub

    End Sub
    Private Sub SOU_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SOU.SelectedIndexChanged
		Dim ST2 As Short
		Dim loop_MAX As Short
        Me.ERR_msg1.Visible = False
        Me.NO_IN.Visible = False
        ' The checks run in order and the first marker found in the text sets INS_SW, so a text
        ' containing several markers takes the earliest one.
        ST2 = InStr(SOU.Text, Common.UpgradeUtility.ResourcesGetString(3388))
        If ST2 > 0 Then
            INS_SW = 1
        Else
            ST2 = InStr(SOU.Text, Common.UpgradeUtility.ResourcesGetString(3434))
            If ST2 > 0 Then
                INS_SW = 2
            Else
                ST2 = InStr(SOU.Text, Common.UpgradeUtility.ResourcesGetString(3350))
                If ST2 > 0 Then
                    INS_SW = 3
                Else
                    ST2 = InStr(SOU.Text, Common.UpgradeUtility.ResourcesGetString(1609))
                    If ST2 > 0 Then
                        INS_SW = 4
                    Else
                        GoTo L86E
                    End If
                End If
            End If
        End If
        If INS_SW = 4 Then
            S_HANI.Text = "1～198"
        Else
            S_HANI.Text = "１～30"
        End If
        CMD_OK.Visible = False
        CMD_CAN.Visible = False
        NO_IN.Visible = True
        NOIN.Focus()
        Exit Sub
        '***** DEL・CHA・REN 時 S_ZOK 作成 *****
L86E:
        ' With no match, loop_MAX ends at SOU_NAME_MAX + 1, and S_ZOK takes that value.
        For loop_MAX = 1 To SOU_NAME_MAX
            If SOU_NAME(loop_MAX) = SOU.Text Then
                Exit For
            End If
        Next
        S_ZOK = loop_MAX
        S_ZOKNM = SOU.Text
        CMD_OK.Visible = True
        CMD_CAN.Visible = True
    End Sub
	''' <summary>
	''' Discards every keystroke, so the list can only be changed by selection.
	''' </summary>
	Private Sub SOU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SOU.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' The argument is not read; the window always starts at vs1.Value. Each of the six rows shows
	''' the layer number, its name after the colon, and its colours or black. Rows past the last
	''' layer are blanked.
	''' </summary>
	Private Sub vs1_Change(ByVal newScrollValue As Integer)
        Dim I0, KK As Short
        Dim CC, LL As Short
        Dim S1 As String
        KK = vs1.Value
        For I0 = 0 To 5
            KK = KK + 1
            If KK > SOU_NO_MAX Then
                SNO(I0).Text = ""
                SNM(I0).Text = ""
                SCOL(I0).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(0)))
                SCOL1(I0).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(0)))
            Else
                CC = GS_NO(KK)
                SNO(I0).Text = Str(CC)

                S1 = ACT_SOU_NAME(KK)
                LL = InStr(1, S1, ":")
                If LL > 0 Then
                    S1 = Mid(S1, LL + 1, Len(S1) - LL)
                End If
                SNM(I0).Text = S1

                ' LL is reused here: it held the colon position and now receives the on/off
                ' result.
                Call ON_OFF_CHK(CShort(KK), LL)

                If LL = 0 Then
                    SCOL(I0).BackColor = System.Drawing.ColorTranslator.FromOle(TF_IX(CC).L_col)
                    SCOL1(I0).BackColor = System.Drawing.ColorTranslator.FromOle(TF_IX(CC).F_Col)
                Else
                    SCOL(I0).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(0)))
                    SCOL1(I0).BackColor = System.Drawing.ColorTranslator.FromOle(System.Convert.ToInt32(QBColor(0)))
                End If

            End If
        Next I0
    End Sub
    Private Sub COL_PAL_InitString()

        ' Resume Next lets the remaining captions be set even if one resource lookup fails.
        On Error Resume Next
        Me.Text = Common.UpgradeUtility.ResourcesGetString(1762)
        DISP_ON.Text = Common.UpgradeUtility.ResourcesGetString(3264)
        DISP_OFF.Text = Common.UpgradeUtility.ResourcesGetString(3263)
        Label6.Text = Common.UpgradeUtility.ResourcesGetString(1134)
        Label5.Text = Common.UpgradeUtility.ResourcesGetString(5742)
        Label4.Text = Common.UpgradeUtility.ResourcesGetString(4585)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(4564)
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(4547)
        Label1.Text = Common.UpgradeUtility.ResourcesGetString(4522)
        ERR_msg1.Text = Common.UpgradeUtility.ResourcesGetString(4525)
        SOU.Text = Common.UpgradeUtility.ResourcesGetString(4469)
        CMD_OK.Text = Common.UpgradeUtility.ResourcesGetString(5863)
        CMD_CAN.Text = Common.UpgradeUtility.ResourcesGetString(6511)
        NO_IN.Text = Common.UpgradeUtility.ResourcesGetString(5969)

    End Sub

    ''' <summary>
    ''' Rows are repainted only when scrolling ends, not on each intermediate step.
    ''' </summary>
    Private Sub vs1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vs1.Scroll
        Dim newscrollvalue As Integer
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                newscrollvalue = eventArgs.NewValue
                Call vs1_Change(newscrollvalue)
        End Select
    End Sub
End Class
