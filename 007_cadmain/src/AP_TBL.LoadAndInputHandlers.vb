' Keeps a table of codes in `tbl`, using entries 1 to TBL_MAX with `tbl(0).cd` holding the same
' count, and handles the input that edits it. The KYIN text boxes take a code in box 0 and its
' parameters in the others. When a box loses focus its value is checked, converted to the base
' unit and added to or written into `tbl`, and the row is then shown through TBL_DISP. `first_sw`
' and `back_text` are shared by the key handlers: they keep the text from before the first
' accepted keystroke, so Escape or a rejected value can put it back. SORT_PRC orders and compacts
' the table, and DC_TBL_SET copies it into the active board file's Apt collection.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Class AP_TBL
	Inherits System.Windows.Forms.Form
#Region "ｳｨﾝﾄﾞｳ ｺｰﾄﾞ"
	''' <summary>
	''' Rebuilds Apt from scratch: it is cleared, then every `tbl` entry is added in table order, so
	''' running SORT_PRC first gives code order.
	''' </summary>
	Private Sub DC_TBL_SET(ByVal exflg As Boolean)

		Dim i As Integer

		'座標コード
		Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.Clear()
		For i = 1 To TBL_MAX
			Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(tbl(i).cd, CType(tbl(i).typ, ShapeType), tbl(i).Rarray)
		Next i

		If exflg Then
			' `TBL_EX(0).cd` serves as the count of extra entries, which are appended after the
			' main table only when `exflg` is set.
			For i = 1 To TBL_EX(0).cd
				Call DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(TBL_EX(i).cd, CType(TBL_EX(i).typ, ShapeType), TBL_EX(i).Rarray)
			Next i
		End If
		DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, BoadFileModule.DC_TBL_MAX)
	End Sub

	''' <summary>
	''' Bubble sort by code. Passes repeat until one pass makes no swap, which `esw` tracks.
	''' </summary>
	Private Sub SORT_PRC()
		'保存時にTBLをソート(コード順)する

		Dim ii As Integer
		Dim ii2 As Integer
		Dim esw As Integer
		Dim wk As Single
		Dim j As Integer

		' With fewer than two entries both the sort and the compaction are skipped.
		If TBL_MAX < 2 Then
			Exit Sub
		End If

		Do
			esw = 0
			For ii = 1 To TBL_MAX - 1
				If tbl(ii).cd > tbl(ii + 1).cd Then
					wk = tbl(ii).cd : tbl(ii).cd = tbl(ii + 1).cd : tbl(ii + 1).cd = CShort(wk)
					wk = tbl(ii).typ : tbl(ii).typ = tbl(ii + 1).typ : tbl(ii + 1).typ = CShort(wk)
					' Only `cd`, `typ` and `R(0)` to `R(4)` are exchanged, field by field. `wk` is
					' a Single, so the Short fields go back through CShort.
					For ii2 = 0 To 4
						wk = tbl(ii).R(ii2) : tbl(ii).R(ii2) = tbl(ii + 1).R(ii2) : tbl(ii + 1).R(ii2) = wk
					Next ii2
					esw = 1
				End If
			Next ii
		Loop Until esw = 0

		' An ascending sort puts zero codes first when no code is negative, so a non-zero first
		' entry means there is nothing to compact.
		If tbl(1).cd <> 0 Then Exit Sub

		j = 0
		For ii = 1 To TBL_MAX
			If tbl(ii).cd <> 0 Then
				j += 1
				' Shifts each non-zero entry down over the removed ones. For example, codes 0, 10,
				' 12 become 10, 12 with `j` = 2.
				tbl(j) = tbl(ii)    'コード出現順
			End If
		Next ii
		' The count and `tbl(0).cd` must stay equal, because other code reads either one.
		TBL_MAX = CShort(j) : tbl(0).cd = CShort(j)

		ReDim_UTILITY.DoReDim(True, tbl, j)
		' Nine rows are visible. A scrollbar's largest reachable Value is Maximum - LargeChange +
		' 1, so this formula makes TBL_MAX - 9 the last top row. For example, 15 rows with
		' LargeChange 5 give Maximum 10 and a top value of 6.
		If TBL_MAX > 9 Then
			VS1.Maximum = TBL_MAX - 9 + VS1.LargeChange - 1
		Else
			VS1.Maximum = 0 + VS1.LargeChange - 1
			VS1.Visible = False
		End If
		TOP_DISP = CShort(VS1.Value)

	End Sub
	Private Sub FM_cmd_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _FM_cmd_1.KeyDown, _FM_cmd_0.KeyDown, _FM_cmd_2.KeyDown, _FM_cmd_3.KeyDown, _FM_cmd_4.KeyDown, _FM_cmd_5.KeyDown
		' Space on any of these buttons is passed to KEY_MOUSE_PRE.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then
			Call KEY_MOUSE_PRE()
			Exit Sub
		End If

	End Sub
	''' <summary>
	''' Only a right click on button 4 does anything. It picks a text file, loads it through
	''' Get_PWS_Dcode, shows the file and its report text, and restores saved label and option
	''' settings from APTEXT.PRM.
	''' </summary>
	Private Sub FM_cmd_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _FM_cmd_1.MouseDown, _FM_cmd_0.MouseDown, _FM_cmd_2.MouseDown, _FM_cmd_3.MouseDown, _FM_cmd_4.MouseDown, _FM_cmd_5.MouseDown
		Dim c_fnam As String
		Dim w_para As ASCII_PARA
		Dim ip As Short
		Dim Index As Short
		Dim fsize As Integer

		w_para.Initialize()

		On Error GoTo err_

		Index = CollectionUtility.GetSelectedIndex(eventSender, Me.FM_cmd)

		If Index = 4 And eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

			Dim cd As New DialogUtility.OpenFileDialogEX

			cd.CheckFileExists = True
			cd.CheckPathExists = True
			cd.ShowReadOnly = False

			cd.DefaultExt = "txt"
			cd.Title = UpgradeUtility.ResourcesGetString(7842)
			cd.Filter = UpgradeUtility.ResourcesGetFilter(7841)
			cd.FileName = ""
			If cd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			c_fnam = cd.FileName
			fsize = 0
			fsize = FileUtility.GetFileSize(c_fnam, -1)
			' Files smaller than 10 bytes are rejected with a message before any parsing.
			If fsize < 10 Then
				MsgBox(UpgradeUtility.ResourcesGetString(454) & Chr(13) & c_fnam, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
				Exit Sub
			End If
			' A True result from Get_PWS_Dcode closes the form and skips the rest of this handler.
			If Get_PWS_Dcode(c_fnam) Then
				Close()
				Exit Sub
			End If
			Label5(0).Text = c_fnam
			ToolTip1.SetToolTip(Label5(0), c_fnam)
			' `c_fnam` is replaced by the text ReportOneReader returns, and that text is what
			' Label5(1) shows.
			c_fnam = FileUtility.ReportOneReader(c_fnam)
			' Enlarges the form so its client area reaches 55 past TOROKU and is as tall as F2,
			' which is then shown at the origin.
			Me.Width = Me.Width - Me.ClientRectangle.Width + TOROKU.Left + TOROKU.Width + 55
			Me.Height = Me.Height - Me.ClientRectangle.Height + F2.Height
			F2.Left = 0
			F2.Top = 0
			F2.Visible = True
			Label5(1).Text = c_fnam
			ToolTip1.SetToolTip(Label5(1), c_fnam)


			' -1 marks that no Lb2 or LB4 label is being edited.
			SV_LB2 = -1
			SV_LB4 = -1
			c_fnam = PathUtility.SYS_DIR & "APTEXT.PRM"
			fsize = 0
			fsize = FileUtility.GetFileSize(c_fnam, -1)
			If fsize > 10 Then
				FileUtility.BinaryGetOriginal(c_fnam, w_para)
				For ip = 0 To 4
					LB4(ip).Text = CStr(w_para.Poji(ip))
				Next ip
				For ip = 0 To 6
					Lb2(ip).Text = w_para.knm(ip)
				Next ip
				' Out-of-range saved values fall back to option 0: Opt2 takes 0 to 3 and Opt3
				' takes 0 or 1. Any non-zero `Poji(7)` selects Opt4(0).
				ip = w_para.Poji(5) : If ip < 0 Or ip > 3 Then ip = 0
				Opt2(ip).Checked = True
				ip = w_para.Poji(6) : If ip <> 0 And ip <> 1 Then ip = 0
				Opt3(ip).Checked = True
				If w_para.Poji(7) Then
					Opt4(0).Checked = True
				Else
					Opt4(1).Checked = True
				End If

			End If
			Exit Sub
		End If
		Exit Sub
' Error 32755 ends the handler quietly. Any other error resumes at the next statement, so a
' failing step is skipped rather than ending the load.
err_:
		If Err.Number = 32755 Then
			Exit Sub
		Else
			Resume Next
		End If
	End Sub
	Private Sub FM_cmd_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _FM_cmd_1.MouseMove, _FM_cmd_0.MouseMove, _FM_cmd_2.MouseMove, _FM_cmd_3.MouseMove, _FM_cmd_4.MouseMove, _FM_cmd_5.MouseMove
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.FM_cmd)

		Dim mcd As Short
		' Help messages show only while hovering with no button pressed. Buttons 0 and 1 pick
		' their message by whether `wx(12)` is 28, and button 5 has none.
		If eventArgs.Button = System.Windows.Forms.MouseButtons.None Then
			Select Case Index
				Case 0
					If wx(12) = 28 Then mcd = 75 Else mcd = 78
					Call MSG_DISP(mcd)
				Case 1
					If wx(12) = 28 Then mcd = 76 Else mcd = 79
					Call MSG_DISP(mcd)
				Case 2
					mcd = 73 : Call MSG_DISP(mcd)
				Case 3
					mcd = 74 : Call MSG_DISP(mcd)
				Case 4
					mcd = 72 : Call MSG_DISP(mcd)
			End Select
		End If
	End Sub
	Private Sub AP_TBL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The designer controls must be put into the indexed arrays before any handler or the
		' setup below reads them by index.
		Opt1(0) = _Opt1_0
		Opt1(1) = _Opt1_1
		Opt1(2) = _Opt1_2
		Opt2(0) = _Opt2_0
		Opt2(1) = _Opt2_1
		Opt2(2) = _Opt2_2
		Opt2(3) = _Opt2_3
		Opt3(0) = _Opt3_0
		Opt3(1) = _Opt3_1
		Opt4(0) = _Opt4_0
		Opt4(1) = _Opt4_1
		Cmd_ASCII(0) = _Cmd_ASCII_0
		Cmd_ASCII(1) = _Cmd_ASCII_1
		FM_cmd(0) = _FM_cmd_0
		FM_cmd(1) = _FM_cmd_1
		FM_cmd(2) = _FM_cmd_2
		FM_cmd(3) = _FM_cmd_3
		FM_cmd(4) = _FM_cmd_4
		FM_cmd(5) = _FM_cmd_5
		D_COD(0) = _D_COD_0
		D_COD(1) = _D_COD_1
		D_COD(2) = _D_COD_2
		D_COD(3) = _D_COD_3
		D_COD(4) = _D_COD_4
		D_COD(5) = _D_COD_5
		D_COD(6) = _D_COD_6
		D_COD(7) = _D_COD_7
		D_COD(8) = _D_COD_8
		D_COD(9) = _D_COD_9
		ControlInit()
		Call AP_TBL_InitString()
		Call SetCharset(Me)

		' -1 means no entry is selected or highlighted yet.
		BK_CD_IND = -1
		M_IND = -1
		K_TYP = 0
		DCD_UPD_sw = 0
		MV_CD_IND = -1
		DISP_MAX = -1       '初期化されていないときは-1
		first_sw = 0
		back_text = ""

		' P1 is scaled below to a 34-unit span (-17 to 17), so this is world units per pixel of
		' P1's width.
		p1_DOT_SIZE = 34 / P1.Width

		' Starts from an empty table, which TBL_SET then fills.
		Call ReDim_UTILITY.DoReDim(tbl, 0, False)
		TBL_MAX = 0 : TOP_DISP = 0
		Call TBL_SET()
		VS1.Value = 0

		' When `wx(12)` is 30 a reduced layout is used: buttons 0 and 1 move under D_COD(8),
		' buttons 2 to 5 and CMD_UN_DCD are hidden, and a placeholder "D***" in D_COD(9) is
		' hidden.
		If wx(12) = 30 Then
			FM_cmd(0).Top = D_COD(8).Bottom + 2
			FM_cmd(1).Top = D_COD(8).Bottom + 2
			If D_COD(9).Text = "D***" Then D_COD(9).Visible = False
			Dim i As Integer
			For i = 2 To 5
				FM_cmd(i).Visible = False
			Next i
			CMD_UN_DCD.Visible = False
		End If

		Me.ClientSize = New System.Drawing.Size(FM_cmd(1).Right + 2, FM_cmd(1).Bottom + 2)
		' Places the form just below MIRACLE_1's `ue` area.
		Me.Top = MIRACLE_1.Top + MIRACLE_1.ue.Bottom
		Me.Left = MIRACLE_1.Left + 14 * p_twip

		mini_win_ON(10) = ShowStatus.Show
		Scl_Flg = 1
		P1Graphics.CreateGraphics(P1)
		' Sets P1's user coordinates from -17 to 17 on both axes, which `p1_DOT_SIZE` above
		' depends on.
		P1Graphics.Scale((-17), 17, 17, (-17), Vb6ScaleMode.vbUser)

		' When the form is hosted inside another control it sits at the origin without buttons 0
		' and 1.
		If Not TopLevel() Then
			Me.Location = New System.Drawing.Point(0, 0)
			FM_cmd(0).Visible = False
			FM_cmd(1).Visible = False
		End If

	End Sub
	Private Sub AP_TBL_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.LostFocus
		Scl_Flg = 1
	End Sub
	Private Sub AP_TBL_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000

		' Moving over the form background removes the hover highlight from the last D_COD button
		' and clears the help message with code 999.
		If MV_CD_IND >= 0 Then
			D_COD(MV_CD_IND).FlatStyle = Windows.Forms.FlatStyle.Standard
			MV_CD_IND = -1
		End If
		Dim mcd As Short = 999
		Call MSG_DISP(mcd)

	End Sub
	Private Sub AP_TBL_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		' Marks the window hidden in `mini_win_ON`, clears the message, and releases menu code 80
		' by setting it to 999.
		mini_win_ON(10) = ShowStatus.Hide
		Dim mcd As Short = 999
		Call MSG_DISP(mcd)
		Scl_Flg = 1
		If MENU_code = 80 Then MENU_code = 999

	End Sub
	Private Sub Htyp_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _Htyp_0.MouseMove, _Htyp_1.MouseMove, _Htyp_2.MouseMove, _Htyp_3.MouseMove, _Htyp_4.MouseMove, _Htyp_5.MouseMove, _Htyp_6.MouseMove, _Htyp_7.MouseMove, _Htyp_8.MouseMove
		Dim mcd As Short = 69
		Call MSG_DISP(mcd)

	End Sub
	Private Sub keijo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles keijo.Click
		Dim Index As Short = keijo.GetIndex(eventSender)

		' Clicking a row's shape label acts like clicking that row's D_COD button. SIZ_Click does
		' the same for the size label.
		Call D_COD_ClickEvent(D_COD(Index), New System.EventArgs())
	End Sub
	Private Sub keijo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles keijo.MouseMove
		If MV_CD_IND >= 0 Then
			D_COD(MV_CD_IND).FlatStyle = Windows.Forms.FlatStyle.Standard
			MV_CD_IND = -1
		End If
	End Sub
	''' <summary>
	''' Second half of select-on-click. If the box was entered with the left button (Tag 1), the
	''' click that follows would move the caret, so the whole text is selected again once and Tag is
	''' cleared.
	''' </summary>
	Private Sub KYIN_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _KYIN_1.MouseClick, _KYIN_3.MouseClick, _KYIN_2.MouseClick, _KYIN_0.MouseClick, _KYIN_4.MouseClick, _KYIN_5.MouseClick
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)
		If KYIN(Index).Tag = 1 Then
			KYIN(Index).SelectionStart = 0
			KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
		End If
		KYIN(Index).Tag = 0
	End Sub
	Private Sub KYIN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _KYIN_1.Enter, _KYIN_3.Enter, _KYIN_2.Enter, _KYIN_0.Enter, _KYIN_4.Enter, _KYIN_5.Enter
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)

		KYIN(Index).SelectionStart = 0
		KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
		' Entering a box discards any undo snapshot from the previous box.
		first_sw = 0
		back_text = ""
		If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
			KYIN(Index).Tag = 1
		Else
			KYIN(Index).Tag = 0
		End If

	End Sub
	Private Sub _KYIN_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _KYIN_1.GotFocus, _KYIN_3.GotFocus, _KYIN_2.GotFocus, _KYIN_0.GotFocus, _KYIN_4.GotFocus, _KYIN_5.GotFocus
		Dim Index As Short = CollectionUtility.GetSelectedIndex(sender, Me.KYIN)
		KYIN(Index).SelectionStart = 0
		KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
		' Redraws P1 and records the current code. KYIN_Leave compares against `Disp_Code` to skip
		' work when the code is unchanged, and a blank box counts as 0.
		P1_DRAW(Nothing)
		If Len(Trim(KYIN(0).Text)) > 0 Then
			Disp_Code = CInt(KYIN(0).Text)
		Else
			Disp_Code = 0
		End If
	End Sub
	Private Sub KYIN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _KYIN_1.KeyDown, _KYIN_3.KeyDown, _KYIN_2.KeyDown, _KYIN_0.KeyDown, _KYIN_4.KeyDown, _KYIN_5.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)
		Dim sw As Short
		Dim n As Short
		Dim stmp As String

		stmp = KYIN(Index).Text

		' Escape restores the snapshot only if one was taken. Up and Down move focus through boxes
		' 0 to IN_MAX, wrapping at both ends.
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				If Len(back_text) > 0 Then
					KYIN(Index).Text = back_text
					KYIN(Index).SelectionStart = 0
					KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
					first_sw = 0
				End If
			Case System.Windows.Forms.Keys.Down
				sw = Index
				sw = sw + 1
				If sw > IN_MAX Then
					sw = 0
				End If
				KYIN(sw).Focus()
				first_sw = 0
				back_text = ""
			Case System.Windows.Forms.Keys.Up
				sw = Index
				sw = sw - 1
				If sw < 0 Then sw = IN_MAX
				KYIN(sw).Focus()
				first_sw = 0
				back_text = ""
		End Select
	End Sub
	Private Sub KYIN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _KYIN_1.KeyPress, _KYIN_3.KeyPress, _KYIN_2.KeyPress, _KYIN_0.KeyPress, _KYIN_4.KeyPress, _KYIN_5.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim sw As Short
		Dim n As Short
		Dim tyu As Short
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)

		Select Case KeyAscii
			' Enter moves to the next box. Going past IN_MAX redraws P1 and wraps to box 1,
			' skipping the code box, or to box 0 when IN_MAX is 1. For example, with IN_MAX 3,
			' Enter in box 3 goes to box 1.
			Case System.Windows.Forms.Keys.Enter
				eventArgs.Handled = True
				sw = Index
				sw = sw + 1
				If IN_MAX > 0 And sw > IN_MAX Then
					Call P1_DRAW(Nothing)
					If IN_MAX = 1 Then
						sw = 0
					Else
						sw = 1
					End If
				End If
				If IN_MAX = 0 Then
					sw = 0
				End If
				KYIN(sw).Focus()
				first_sw = 0
			Case Else
				' MOJI_CHECK filters characters with mode 0 for the code box and 1 for parameter
				' boxes. A negative `tyu` means the key is swallowed.
				If Index = 0 Then
					tyu = 0
					Call MOJI_CHECK(KeyAscii, tyu)
				Else
					tyu = 1
					Call MOJI_CHECK(KeyAscii, tyu)
				End If
				If tyu < 0 Then
					eventArgs.Handled = True
				Else
					' The first accepted key stores the text from before the edit, which Escape
					' and the error path restore.
					If first_sw = 0 Then
						back_text = KYIN(Index).Text
						first_sw = 1
					End If
				End If
		End Select
	End Sub
	''' <summary>
	''' Scrolls so that entry `id` is in view, then selects its row by clicking the matching D_COD
	''' button.
	''' </summary>
	Private Sub Disp_Dcode(ByRef id As Short)
		Dim i As Short
		Dim cod1 As String = ""
		Dim mj As String = ""
		Dim cod2 As String = ""
		Dim j As Short


		' Top row is `id` - 1, or `id` - 5 when that is above 4, clamped to the last reachable top
		' row. For example, `id` 10 gives top 5, which puts it in the middle of the nine rows.
		j = id - 1
		If j > 4 Then
			j = j - 4
		End If

		If j > VS1.Maximum - VS1.LargeChange + 1 Then
			j = VS1.Maximum - VS1.LargeChange + 1
		End If
		VS1.Value = (CInt(j))

		Call vs1_Change(j)

		For i = 0 To 8
			cod1 = D_COD(i).Text
			' Buttons whose text ends in "*" are unused placeholders and are skipped. The others
			' are split by MojiSep, and the numeric part is compared with the code.
			If Microsoft.VisualBasic.Right(cod1, 1) <> "*" Then
				Call MojiSep(cod1, cod2, mj)
				If tbl(id).cd = Val(mj) Then
					Call D_COD_ClickEvent(D_COD(i), New System.EventArgs())
					Exit Sub
				End If
			End If
		Next i
	End Sub
	''' <summary>
	''' Validates the box being left and, if the code is valid, writes the whole row back into
	''' `tbl`. A rejected value jumps to KYIN_LEAVE_ERR.
	''' </summary>
	Private Sub KYIN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _KYIN_1.Leave, _KYIN_3.Leave, _KYIN_2.Leave, _KYIN_0.Leave, _KYIN_4.Leave, _KYIN_5.Leave
		Dim i, k As Short
		Dim val_ As Single
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)
		Dim j As Short
		If LFlag Then Exit Sub       '(MOUSEMOVE再入防止)

		On Error GoTo KYIN_LEAVE_ERR

		val_ = CSng(Val(KYIN(Index).Text))

		' Code box: 0 or an unchanged code does nothing, and codes outside 10 to 9999 are errors.
		' An existing code is displayed through Disp_Dcode. A new code resets the type selectors
		' to type 0 and redraws.
		If Index = 0 Then
			If val_ = 0 Then Exit Sub
			If val_ = Disp_Code Then Exit Sub
			'(N500 start)
			If val_ < 10 Or val_ > 9999 Then GoTo KYIN_LEAVE_ERR
			K_CODE = CShort(val_)
			For i = 1 To TBL_MAX
				If tbl(i).cd = K_CODE Then   '画面にあるコード
					Call Disp_Dcode(i)
					Exit Sub
				End If
			Next i
			j = 0 : Do : typ(j).BorderStyle = System.Windows.Forms.BorderStyle.None : j += 1 : Loop Until j > 7
			j = 0 : Do : Htyp(j).Visible = False : typ(j).Visible = True : j += 1 : Loop Until j > 6
			typ(0).Visible = False : Htyp(0).Visible = True
			K_TYP = 0
			typ(0).Visible = False : Htyp(0).Visible = True
			Call LB_SET()
			Call P1_DRAW(Nothing)
			Exit Sub
		Else
			' For type 8 (low nibble of K_TYP), box 3 must be 0 to 360 and box 2 a whole number
			' from 0 to 16. For example, 2.5 rounds to 2 and leaves 0.5, so it is rejected.
			If K_TYP Mod &H10 = 8 And (Index = 2 Or Index = 3) Then
				If K_TYP Mod &H10 = 8 And Index = 3 Then

					i = CShort(val_)
					If i < 0 Or i > 360 Then
						GoTo KYIN_LEAVE_ERR
					End If
				Else

					i = CShort(val_)
					If val_ < 0 Or val_ - i <> 0 Or val_ > 16 Then
						GoTo KYIN_LEAVE_ERR
					End If

				End If
			Else
				' Other values are scaled by 25.4 or 25.4/1000 according to Opt1, and the result
				' may not exceed 100. For example, 5 with Opt1(1) becomes 127 and is rejected.
				If Opt1(1).Checked = True Then
					val_ = CSng(val_ * 25.4)
				End If
				If Opt1(2).Checked = True Then
					val_ = CSng(val_ * 25.4 / 1000)
				End If
				If val_ > 100 Then GoTo KYIN_LEAVE_ERR
			End If
		End If

		' For type 1 an empty box 2 is filled with box 1's value.
		If K_TYP = 1 And Index = 1 And Trim(KYIN(2).Text) = "" Then
			KYIN(2).Text = KYIN(1).Text
			para_ok = 1
		End If
		Call P1_DRAW(Nothing)

		' Commits only with a valid code and a non-negative type. `k` becomes 2 if the code
		' already exists (change) and stays 1 otherwise (add).
		If K_CODE > 9 And K_TYP >= 0 Then
			j = -1
			k = 1
			For i = 1 To TBL_MAX 'コード除外
				If tbl(i).cd = K_CODE Then
					j = i : k = 2 : Exit For
				End If
			Next i
			If k = 1 Then 'add
				' Adding grows the array by one and keeps `tbl(0).cd` equal to the new count. A
				' new row gets D_POS 9, while a change uses its on-screen row, `j` - TOP_DISP - 1.
				TBL_MAX = CShort(TBL_MAX + 1)
				j = CShort(TBL_MAX)
				Call ReDim_UTILITY.DoReDim(True, tbl, TBL_MAX)
				D_POS = 9 : tbl(0).cd = TBL_MAX : tbl(j).cd = K_CODE
				' The stored `typ` is K_TYP as left by K_TYP_Cnv with 1, and the call with 0 after
				' the loop runs before TBL_DISP.
				K_TYP_Cnv(K_TYP, 1)
				tbl(j).typ = K_TYP
				' Every parameter box is reread and converted, not just the one being left, so
				' each commit rewrites the whole row.
				For i = 0 To IN_MAX - 1
					val_ = CSng(Val(KYIN(i + 1).Text))
					If Opt1(1).Checked = True Then
						val_ = CSng(val_ * 25.4)
					End If
					If Opt1(2).Checked = True Then
						val_ = CSng(val_ * 25.4 / 1000)
					End If
					' For types above 15 the last two boxes go to R(3) and R(4). For example, with
					' IN_MAX 3, box 1 goes to R(0), box 2 to R(3) and box 3 to R(4).
					If K_TYP > 15 Then
						If i = IN_MAX - 2 Then
							tbl(j).R(3) = val_
						ElseIf i = IN_MAX - 1 Then
							tbl(j).R(4) = val_
						Else
							tbl(j).R(i) = val_
						End If
					Else
						tbl(j).R(i) = val_
					End If
				Next i
				DCD_UPD_sw = 1
				K_TYP_Cnv(K_TYP, 0)
			Else 'change
				D_POS = j - TOP_DISP - 1
				tbl(j).cd = K_CODE
				K_TYP_Cnv(K_TYP, 1)
				tbl(j).typ = K_TYP
				For i = 0 To IN_MAX - 1
					val_ = CSng(Val(KYIN(i + 1).Text))
					If Opt1(1).Checked = True Then
						val_ = CSng(val_ * 25.4)
					End If
					If Opt1(2).Checked = True Then
						val_ = CSng(val_ * 25.4 / 1000)
					End If
					If K_TYP > 15 Then
						If i = IN_MAX - 2 Then
							tbl(j).R(3) = val_
						ElseIf i = IN_MAX - 1 Then
							tbl(j).R(4) = val_
						Else
							tbl(j).R(i) = val_
						End If
					Else
						tbl(j).R(i) = val_
					End If
				Next i
				DCD_UPD_sw = 1
				K_TYP_Cnv(K_TYP, 0)
			End If
			Call TBL_DISP(D_POS, j, k)
			' After an add, the scrollbar moves to its last position so the new row at the end is
			' visible.
			If k = 1 And VS1.Visible Then
				VS1.Value = VS1.Maximum - VS1.LargeChange + 1
			End If
		End If
		Exit Sub   '(N500 end)

KYIN_LEAVE_ERR:

		' Beeps, restores the text from before the edit and selects it, so the bad value never
		' reaches the table.
		Call Beep()
		KYIN(Index).Text = back_text
		KYIN(Index).SelectionStart = 0
		KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
		first_sw = 0

	End Sub
	Private Sub KYIN_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _KYIN_1.MouseMove, _KYIN_3.MouseMove, _KYIN_2.MouseMove, _KYIN_0.MouseMove, _KYIN_4.MouseMove, _KYIN_5.MouseMove
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Me.KYIN)
		Dim mcd As Short
		' While the left button is held, box 0 shows message 80 and the parameter boxes show 81.
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
			If Index = 0 Then
				mcd = 80 : Call MSG_DISP(mcd)
			Else
				mcd = 81
				Call MSG_DISP(mcd)
			End If
		End If

	End Sub
	Private Sub Lb2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb2.Click
		Dim Index As Short = Lb2.GetIndex(eventSender)

		' Set_Text runs before the editor moves. Txt3 is then laid over the clicked label, and
		' SV_LB2 records which label it edits.
		Call Set_Text()
		Txt3.Left = Lb2(Index).Left
		Txt3.Top = Lb2(Index).Top
		Txt3.Text = Trim(Lb2(Index).Text)
		Call System.Windows.Forms.Application.DoEvents()
		Txt3.Visible = True : Txt3.Focus()
		SV_LB2 = Index

	End Sub
	Private Sub LB4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB4.Click
		Dim Index As Short = LB4.GetIndex(eventSender)

		' Same overlay pattern with Txt2 for the LB4 labels, with SV_LB4 recording the index.
		Call Set_Text()
		Txt2.Left = LB4(Index).Left
		Txt2.Top = LB4(Index).Top
		Txt2.Text = Trim(LB4(Index).Text)
		Call System.Windows.Forms.Application.DoEvents()
		Txt2.Visible = True : Txt2.Focus()
		SV_LB4 = Index

	End Sub
	Private Sub Opt2_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt2_0.Click, _Opt2_1.Click, _Opt2_2.Click, _Opt2_3.Click
		' Changing either option group also calls Set_Text.
		Call Set_Text()

	End Sub

	Private Sub Opt3_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Opt3_0.Click, _Opt3_1.Click
		Call Set_Text()
	End Sub
	Private Sub SIZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SIZ.Click
		Dim Index As Short = SIZ.GetIndex(eventSender)

		Call D_COD_ClickEvent(D_COD(Index), New System.EventArgs())
	End Sub
	Private Sub SIZ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SIZ.MouseMove
		If MV_CD_IND >= 0 Then
			D_COD(MV_CD_IND).FlatStyle = Windows.Forms.FlatStyle.Standard
			MV_CD_IND = -1
		End If
	End Sub

	''' <summary>
	''' Same select-on-click handling as the KYIN boxes: Tag 1 marks entry by left mouse so the next
	''' click selects the whole text again.
	''' </summary>
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		Text1.SelectionStart = 0
		Text1.SelectionLength = Len(Text1.Text)
		If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
			Text1.Tag = 1
		Else
			Text1.Tag = 0
		End If
	End Sub

	Private Sub Text1_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.MouseClick
		If Text1.Tag = 1 Then
			Text1.SelectionStart = 0
			Text1.SelectionLength = Len(Text1.Text)
		End If
		Text1.Tag = 0
	End Sub

#End Region
End Class
