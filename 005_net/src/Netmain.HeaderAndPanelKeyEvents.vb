' Handles clicks and keystrokes on the per-row label arrays and popup panels of the net editing
' form. A row is selected by its control-array index, and its Lb1 text, read through Val, is the
' pin number that indexes TNet; Ptbl maps that pin to an ONet entry, so single-pin edits are
' written to both tables. The handlers share form-level state: Isave and Psave hold the selected
' row and pin, Click_Renamed records which column started an edit, and Hflg is set to 1 after a
' change. A handler that opens a popup panel disables F1, F11 and F14, and sometimes F2, and the
' handler that closes the panel enables them again. The key handlers filter characters as they are
' typed, then on Enter check the text and pass it to a setter, showing a message and keeping focus
' when the setter returns True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Works in two steps: the first click opens the F22 panel with an option preselected from the
	''' row's current text, and a click while F22 is visible applies the CheckPin result to the
	''' clicked row.
	''' </summary>
	Private Sub Lb6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb6.Click
		Dim Ccnt As Short
		Dim index As Short = Lb6.GetIndex(eventSender)

		If VB.Trim(Lb2(index).Text) = "" Or VB.Trim(Lb3(index).Text) = "" Or VB.Trim(Lb4(index).Text) = "" Then
			Exit Sub
		End If
		' Rows with no pin number or signal, or clicks while SyuF or Delf is 1, are ignored.
		If SyuF = 1 Or Delf = 1 Or VB.Trim(Lb1(index).Text) = "" Or VB.Trim(Lb2(index).Text) = "" Then
			Exit Sub
		End If
		If Kexe <> 0 Then
			Exit Sub
		End If
		Isave = index
		Psave = Val(Lb1(Isave).Text)
		Click_Renamed = 5
		oldP = Psave
		oldI = Isave
		' Pins whose TNet signal is blank stop here, after the selection state has already been
		' recorded.
		If VB.Trim(TNet(Psave).Sig) = "" Then
			Exit Sub
		End If
		Svkey = VB.Trim(Lb6(index).Text)

		If F22.Visible = True Then
			If VB.Trim(Lb4(index).Text) = "" Then Exit Sub
			' CheckPin returning -1 leaves the row unchanged and F22 still open.
			Ccnt = CheckPin()
			If Ccnt = -1 Then Exit Sub
			Isave = index
			Psave = Val(Lb1(Isave).Text)
			' The value goes to both the editor table and the ONet entry that Ptbl maps the pin
			' to, so the two tables stay in step.
			TNet(Psave).PSWAPG = Ccnt
			Dim ax As Integer
			ax = Ptbl(Psave)
			ONet(ax).PSWAPG = Ccnt

			' The row text follows the chosen option: blank for the first, a resource string for
			' the second, and the numeric value otherwise.
			If Opt12(0).Checked = True Then
				Lb6(Isave).Text = ""
			ElseIf Opt12(1).Checked = True Then
				Lb6(Isave).Text = Common.UpgradeUtility.ResourcesGetString(5365)
			Else
				Lb6(Isave).Text = Str(Ccnt)
			End If
			Hflg = 1
			Exit Sub

		End If
		F1.Enabled = False
		F11.Enabled = False
		F14.Enabled = False
		F22.Top = Lb5(1).Top
		F22.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Lb5(1).Left) - 120)
		F22.Visible = True
		' The option is chosen from the current text: blank selects the first, the literal 禁止 the
		' second, and any other text the third, which also shows T6 prefilled with that text.
		If Svkey = "" Then
			Opt12(0).Checked = True
		ElseIf Svkey = "禁止" Then
			Opt12(1).Checked = True
		Else
			Opt12(2).Checked = True
		End If
		If Opt12(2).Checked = True Then
			T6.Text = Svkey
			T6.SelectionStart = 0
			T6.SelectionLength = Len(T6.Text)
			T6.Visible = True
			Label9(1).Visible = True
			T6.Focus()
		Else
			T6.Visible = False
			Label9(1).Visible = False
		End If
	End Sub

	Private Sub Lb6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Lb6.MouseDown
		' MouseButtons.Left is &H100000, so integer division gives 1 for a left click and 2 for a
		' right click.
		Dim button As Short = eventArgs.Button \ &H100000
		Dim shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim index As Short = Lb6.GetIndex(eventSender)

		Dim fname As String
		Dim ofs As Common.DialogUtility.OpenFileDialogEX
		On Error Resume Next
		' Left clicks, and any click while F22 is open, do nothing; other buttons let the user
		' pick a file for the F24 panel.
		If button = 1 Then
			Exit Sub
		End If
		If F22.Visible = True Then
			Exit Sub
		End If
		PswpFnm(0).Text = ""
		fname = Common.UpgradeUtility.ResourcesGetFilter(891)
		ofs = New Common.DialogUtility.OpenFileDialogEX
		ofs.Filter = fname
		ofs.FileName = ""
		ofs.CheckFileExists = True
		ofs.CheckPathExists = True
		ofs.ShowReadOnly = False
		ofs.Title = Common.UpgradeUtility.ResourcesGetString(8486)
		ofs.ShowDialog()

		' A cancelled dialog leaves FileName empty, so the panel is not opened and PswpFnm(0)
		' stays cleared.
		If ofs.FileName = "" Then
			Exit Sub
		End If
		PswpFnm(0).Text = ofs.FileName
		Me.ToolTip1.SetToolTip(PswpFnm(0), ofs.FileName)
		F1.Enabled = False
		F11.Enabled = False
		F14.Enabled = False
		F2.Enabled = False
		F24.Top = Lb1(2).Top
		F24.Left = F2.Left
		F24.Visible = True
	End Sub

	''' <summary>
	''' Pages through Otxt and Ntxt ten entries at a time. Index 0 steps back and any other index
	''' steps forward, and Men, the 1-based number of the first shown entry, is kept between 1 and
	''' 991.
	''' </summary>
	Private Sub Lb66_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb66.Click
		Dim index As Short = Lb66.GetIndex(eventSender)
		Dim No As Short

		If index <> 0 Then
			If Men = 991 Then Exit Sub
			Men = Men + 10
		Else
			If Men = 1 Then Exit Sub
			Men = Men - 10
		End If
		' Menflg stays 1 while the boxes are being refilled and is cleared at the end.
		Menflg = 1

		Dim j As Short

		' For example, Men = 11 copies entries 10 to 19 into the ten rows and labels them 11 to
		' 20.
		j = Men - 1
		No = 0
		Do While No <= 9
			Txt7(No).Text = Otxt(j)
			Txt88(No).Text = Ntxt(j)
			Lb55(No).Text = VB.Trim(Str(j + 1))
			j = j + 1
			No = No + 1
		Loop

		' The back button is disabled only on the first page, and the forward button only when Men
		' reaches 991.
		If Men = 1 Then
			Lb66(0).Enabled = False
		End If
		If Men > 9 Then
			Lb66(0).Enabled = True
		End If
		If Men = 991 Then
			Lb66(1).Enabled = False
		End If
		If Men < 991 Then
			Lb66(1).Enabled = True
		End If

		Txt7(0).Focus()
		Menflg = 0
	End Sub

	''' <summary>
	''' Does something only in colour-paint mode (wx(13) = 2): it gives the clicked pin's signal the
	''' current colour W_COL and redraws.
	''' </summary>
	Private Sub Lb7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb7.Click
		Dim CNT As Short
		Dim index As Short = Lb7.GetIndex(eventSender)
		If F22.Visible = True Then
			Exit Sub
		End If
		If cflg = 1 Then
			Exit Sub
		End If
		If VB.Trim(Lb2(index).Text) = "" Or VB.Trim(Lb3(index).Text) = "" Or VB.Trim(Lb4(index).Text) = "" Then
			Exit Sub
		End If
		Isave = index
		Psave = Val(Lb1(Isave).Text)
		If wx(13) = 2 Then
			' A W_COL of 0 means no colour is chosen, so a message is shown and nothing changes.
			If W_COL = 0 Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(10169), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				Exit Sub
			Else
				Dim w_sig As String
				w_sig = VB.Trim(TNet(Psave).Sig)
				' An existing NetCol entry for the signal, searched from 1 to Coln - 1, is
				' overwritten; only when none matches is a new entry added with AddNetColor.
				For CNT = 1 To Coln - 1
					If VB.Trim(NetCol(CNT).SIG) = w_sig Then
						NetCol(CNT).col = W_COL
						GoTo Jmp9
					End If
				Next CNT
				Call AddNetColor(W_COL, w_sig)
Jmp9:
			End If
			Call Adisp()
			Hflg = 1
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' A left click turns on colour-paint mode and shows the F3 palette with white as the default,
	''' or paints the row if the mode is already on; other buttons open the F19 group-colour input
	''' and set wx(13) to 1.
	''' </summary>
	Private Sub Lb7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Lb7.MouseDown
		Dim button As Short = eventArgs.Button \ &H100000
		Dim shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim index As Short = Lb7.GetIndex(eventSender)

		If SyuF = 1 Or Delf = 1 Or VB.Trim(Lb1(index).Text) = "" Or VB.Trim(Lb2(index).Text) = "" Then
			Exit Sub
		End If
		If cflg = 1 Then
			Exit Sub
		End If
		' Reset_Renamed runs before the Kexe check, so a blocked click has still reset the state.
		Call Reset_Renamed()
		If Kexe <> 0 Then
			Exit Sub
		End If
		If button = 1 Then
			If wx(13) <> 2 Then
				wx(13) = 2
				F19.Visible = False
				GRPcol = ""
				F3.Visible = True
				F3.Left = Lb7(0).Right
				F3.Top = Lb5(7).Top
				F1.Enabled = True
				F2.Enabled = True
				F11.Enabled = True
				F14.Enabled = True
				W_COL = RGB(255, 255, 255)
				Opt1(0).Checked = True
			Else
				Call Lb7_Click(Lb7(index), New System.EventArgs())
				Exit Sub
			End If
		Else
			F1.Enabled = False
			F2.Enabled = False
			F11.Enabled = False
			F14.Enabled = False
			F19.Left = 0
			F19.Top = VB6.TwipsToPixelsY(2500)
			F19.Visible = True
			Gcol.Text = ""
			Gcol.Focus()
			wx(13) = 1
		End If
	End Sub

	''' <summary>
	''' Puts the T8 text box over the clicked label, prefilled with its text and fully selected, so
	''' typing replaces the value; Click_Renamed = 8 records which column is being edited.
	''' </summary>
	Private Sub Lb8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb8.Click
		Dim index As Short = Lb8.GetIndex(eventSender)

		If SyuF = 1 Or Delf = 1 Or VB.Trim(Lb1(index).Text) = "" Then
			Exit Sub
		End If
		If VB.Trim(Lb2(index).Text) = "" Or VB.Trim(Lb3(index).Text) = "" Or VB.Trim(Lb4(index).Text) = "" Then
			Exit Sub
		End If
		If F22.Visible = True Then
			Exit Sub
		End If

		Call Reset_Renamed()
		If Kexe <> 0 Then
			Exit Sub
		End If
		Isave = index
		Psave = Val(Lb1(Isave).Text)
		Click_Renamed = 8
		oldP = Psave
		oldI = Isave
		Svkey = VB.Trim(Lb8(index).Text)
		T8.Text = Svkey
		T8.SelectionStart = 0
		T8.SelectionLength = Len(T8.Text)
		T8.Top = Lb8(index).Top
		T8.Left = Lb8(index).Left
		T8.Visible = True
		T8.Focus()

	End Sub


	Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		BK_Name = List1.Text
	End Sub

	Private Sub List2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.SelectedIndexChanged
		Dim grp_name As String
		grp_name = List2.Text

		' Choosing the list item that matches resource 1828 changes nothing, and the item matching
		' resource 3278 is passed as group 255; any other text goes to SGRP2set as a number.
		If grp_name <> Common.UpgradeUtility.ResourcesGetString(1828) Then
			If grp_name = Common.UpgradeUtility.ResourcesGetString(3278) Then
				grp_name = "255"
			End If
			Call SGRP2set(Val(grp_name))
		End If
		F28.Visible = False
		F1.Enabled = True
		F2.Enabled = True
		F11.Enabled = True
		F14.Enabled = True
	End Sub

	''' <summary>
	''' The clicked item maps through the scroll offset TOPSYU into SyuBetu and SYUNAME. LR_Button
	''' chooses what happens: 1 sets only the selected pin, 0 sets every pin that shares its signal,
	''' 3 calls SYUset, and any other value asks for confirmation on F13.
	''' </summary>
	Private Sub LSyuN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LSyuN.Click
		Dim i As Integer
		Dim index As Short = LSyuN.GetIndex(eventSender)
		Dim syu As Byte
		Dim PriName As String = ""

		If VB.Trim(LSyuN(index).Text) = "" Then
			Exit Sub
		End If
		F15.Visible = False
		F1.Enabled = True
		F2.Enabled = True
		F11.Enabled = True
		F14.Enabled = True
		syu = SyuBetu(TOPSYU + index)
		If LR_Button <= 1 Then
			Hflg = 1
			If LR_Button <> 0 Then
				'指定ピンのみ
				TNet(Psave).STYP = syu
				Dim ax As Integer
				ax = Ptbl(Psave)
				ONet(ax).STYP = syu
				Lb5(Isave).Text = SYUNAME(TOPSYU + index)
				Exit Sub
			Else
				' Both TNet entries 1 to Tend and ONet entries 1 to Dcnt are matched by the
				' trimmed signal name.
				PriName = VB.Trim(TNet(Psave).Sig)
				For i = 1 To Tend
					If VB.Trim(TNet(i).Sig) = PriName Then
						TNet(i).STYP = syu
					End If
				Next i

			End If

			'回路図側も
			For i = 1 To Dcnt
				If VB.Trim(ONet(i).Sig) = PriName Then
					ONet(i).STYP = syu
				End If
			Next i
			Kexe = 0
			Call Adisp()
			Exit Sub
		Else
			F1.Enabled = True
			F2.Enabled = True
			F11.Enabled = True
			F14.Enabled = True
		End If

		If LR_Button = 3 Then
			' SYUset returning True means failure, so a message is shown.
			If SYUset(SYUNAME(TOPSYU + index)) Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(4986) & PriName & Common.UpgradeUtility.ResourcesGetString(1478), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
			End If
			L5.Focus()
			Exit Sub
		End If
		' The chosen type is kept in SVsyu and SVsyuNM until the user answers the F13 prompt shown
		' below L8.
		SVsyu = syu
		SVsyuNM = SYUNAME(TOPSYU + index)
		Msg.Text = SVsyuNM & Common.UpgradeUtility.ResourcesGetString(395)
		F13.Top = F2.Top + L8.Top + L8.Height
		F13.Left = F2.Left + L8.Left
		F13.Visible = True
		F11.Enabled = False
		F14.Enabled = False
		Hflg = 1

	End Sub


	''' <summary>
	''' Esc clears the box, and typed characters other than digits are dropped. Backspace, Enter and
	''' code 16 pass through.
	''' </summary>
	Private Sub Pswap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Pswap.KeyPress
		Dim keyAscii As Short = Asc(eventArgs.KeyChar)
		Dim gnm As Short
		Dim gn As String

		If keyAscii = 27 Then
			Pswap.Text = ""

		ElseIf keyAscii <> 8 And keyAscii <> 13 And keyAscii <> 16 And keyAscii <> 27 Then
			If (keyAscii < Asc("0")) Or (keyAscii > Asc("9")) Then
				keyAscii = 0
			End If

		ElseIf keyAscii = 13 Then
			gn = VB.Trim(Pswap.Text)
			' Empty input just closes the panel. Otherwise 999 is turned into 255, for example
			' "999" gives 255, while values longer than three characters or outside 0 to 250 keep
			' the panel open.
			If gn <> "" Then
				If Len(gn) > 3 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(8483) & "(1-250)", MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
					GoTo Jmp3
				End If

				gnm = Val(gn)
				If gnm = 999 Then
					gnm = 255
				ElseIf gnm < 0 Or gnm > 250 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(8483) & "(1-250)", MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
					GoTo Jmp3
				End If

				' PGRPset returning True means the group could not be set; the panel stays open
				' for another try.
				If PGRPset(gnm) Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(4720) & gn & Common.UpgradeUtility.ResourcesGetString(1478), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
					GoTo Jmp3
				End If
			End If

			F23.Visible = False
			F1.Enabled = True
			F2.Enabled = True
			F11.Enabled = True
			F14.Enabled = True
		End If
Jmp3:
		' Setting keyAscii to 0 above cancels the key through Handled.
		eventArgs.KeyChar = Chr(keyAscii)
		If keyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	Private Sub Ref_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Ref.KeyPress
		Dim keyAscii As Short = Asc(eventArgs.KeyChar)
		Dim w_n As String = ""
		Dim w_y As Short
		Dim gn As String = ""
		Dim gnn As String = ""
		If keyAscii = 27 Then
			Ref.Text = ""
		ElseIf keyAscii <> 8 And keyAscii <> 13 And keyAscii <> 16 And (keyAscii < 33 Or keyAscii > 255) Then
			keyAscii = 0
		ElseIf keyAscii = 13 Then
			gn = VB.Trim(Ref.Text)
			If Len(gn) > 15 Then
				MsgBox(gn & Common.UpgradeUtility.ResourcesGetString(608), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
				GoTo Jmp3
			End If
			' The panel is closed before the empty check, so pressing Enter on empty text just
			' dismisses it.
			F6.Visible = False
			F1.Enabled = True
			F2.Enabled = True
			F11.Enabled = True
			F14.Enabled = True
			If gn = "" Then
				GoTo Jmp3
			End If

			' With zero padding on, the part that MojiSep returns in gnn is left-padded to
			' RefZerolen. For example, with RefZerolen = 3 and gnn = "5", two zeros are added,
			' giving w_n & "005".
			If Npara.RefZeroflg = 1 Then
				Call MojiSep(gn, w_n, gnn)
				If gnn <> "" And Len(gnn) < Npara.RefZerolen Then
					w_y = Npara.RefZerolen - Len(gnn)
					gn = w_n & New String("0"c, w_y) & gnn
				End If
			End If

			' Focus goes back to L3 whether REFset succeeds or fails; only failure shows a
			' message.
			If REFset(gn) Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(4750) & gn & Common.UpgradeUtility.ResourcesGetString(1478), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
				L3.Focus()
			Else
				L3.Focus()
			End If
		End If
Jmp3:
		eventArgs.KeyChar = Chr(keyAscii)
		If keyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Same flow as the reference handler, but with a 30-character limit, SigZeroflg and SigZerolen
	''' padding, SIGset, and focus returned to L2.
	''' </summary>
	Private Sub Sig_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Sig.KeyPress
		Dim keyAscii As Short = Asc(eventArgs.KeyChar)
		Dim w_n As String = ""
		Dim w_y As Short
		Dim gn As String = ""
		Dim gnn As String = ""
		gnn = ""
		If keyAscii = 27 Then
			Sig.Text = ""
		ElseIf keyAscii <> 8 And keyAscii <> 13 And keyAscii <> 16 And (keyAscii < 33 Or keyAscii > 255) Then
			keyAscii = 0
		ElseIf keyAscii = 13 Then
			gn = VB.Trim(Sig.Text)
			If Len(gn) > 30 Then
				MsgBox(gn & Common.UpgradeUtility.ResourcesGetString(471), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
				GoTo Jmp3
			End If
			F4.Visible = False
			F1.Enabled = True
			F2.Enabled = True
			F11.Enabled = True
			F14.Enabled = True
			If gn = "" Then GoTo Jmp3

			If Npara.SigZeroflg = 1 Then
				Call MojiSep(gn, w_n, gnn)
				If gnn <> "" And Len(gnn) < Npara.SigZerolen Then
					w_y = Npara.SigZerolen - Len(gnn)
					gn = w_n & New String("0"c, w_y) & gnn
				End If
			End If

			If SIGset(gn) Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(3086) & gn & Common.UpgradeUtility.ResourcesGetString(1478), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5971))
				L2.Focus()
			Else
				L2.Focus()
			End If
		End If
Jmp3:
		eventArgs.KeyChar = Chr(keyAscii)
		If keyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Always closes the F15 panel. Only when LR_Button is 2 does it also leave the SyuF mode:
	''' Cmd14's caption and tooltip are reset and the command buttons and PinSwapList entries are
	''' enabled again.
	''' </summary>
	Private Sub SSCommand3_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		F15.Visible = False
		F1.Enabled = True
		F2.Enabled = True
		F11.Enabled = True
		F14.Enabled = True

		If LR_Button <> 2 Then
			Exit Sub
		End If
		Cmd14.Text = Common.UpgradeUtility.ResourcesGetString(3783)
		Me.ToolTip1.SetToolTip(Cmd14, Common.UpgradeUtility.ResourcesGetString(3131))
		SyuF = 0
		Cmd1.Enabled = True
		Cmd2(4).Enabled = True
		Cmd3.Enabled = True
		Cmd4.Enabled = True
		Cmd5(4).Enabled = True
		Cmd5(2).Enabled = True
		Cmd6(3).Enabled = True
		Cmd7(0).Enabled = True
		Cmd7(1).Enabled = True
		Cmd8.Enabled = True
		Cmd9.Enabled = True
		Cmd10.Enabled = True
		Cmd13.Enabled = True
		Cmd15.Enabled = True
		Cmd16.Enabled = True
		Cmd19.Enabled = True
		PinSwapList(0).Enabled = True
		PinSwapList(1).Enabled = True
		PinSwapList(2).Enabled = True
		' Cmd2(4) stays enabled only when CadnesF is "1".
		If CadnesF <> "1" Then
			Cmd2(4).Enabled = False
		End If

	End Sub

End Class
