' Handles clicks and keystrokes on the NC input form and keeps a 15-row tool-size grid in step
' with the TL table. Most key handlers filter characters by code, move focus on Enter, and discard
' a key by setting KeyAscii to 0 and marking it Handled. vs1_Change repaints grid rows from
' TL(Dtop) to TL(Dtop + 14), and Tx1_TextChanged writes an edited row back to TL(Dtop + row). The
' shared Tflg flag is cleared while the grid is repainted, so that repainting does not feed back
' into TL. TOOL_IN_Click fills TL sizes from one column of a delimited file, then repaints the
' grid and re-enables the Cmd3 buttons.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Partial Friend Class NCIN
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Fixed-length record with two 60-character name fields and a short array. Call Initialize
	''' before using SNO, because ReDim SNO(100) is what gives it its 101 elements (0 to 100).
	''' </summary>
	Private Structure NC_OUT
		<VBFixedString(60), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=60)> Public fnm() As Char
		<VBFixedString(60), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=60)> Public wnm() As Char
		<VBFixedArray(100)> Public SNO() As Short
		Public Max As Integer
		Public Sub Initialize()
			ReDim SNO(100)
		End Sub
	End Structure

	Private Structure Holl2
		Dim t As Short
		Dim SZ As Single '//径１
		Dim DC As Short '//穴数
		Dim NX As Double '//原点位置Ｘ
		Dim NY As Double '//原点位置Ｙ
	End Structure
	Private Structure Tool_T '//工具データのバッファリング
		Dim t As Short '//工具Ｎｏ．
		Dim SZ As Single
		Dim DC As Short
		Dim CNT As Integer
	End Structure

	''' <summary>
	''' The buttons form two pairs. Index 0 or 1 sets NP.T, and any higher index sets NP.ZA (1 only
	''' for index 3). The chosen button turns yellow (&amp;HFFFF) and its partner turns grey.
	''' </summary>
	Private Sub p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles p.Click
		Dim Index As Short = p.GetIndex(eventSender)

		Select Case Index
			Case 0, 1
				If Index = 1 Then
					NP.T = 1
					p(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
					p(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
				Else
					NP.T = 0
					p(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					p(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
				End If
			Case Else
				If Index = 3 Then
					NP.ZA = 1
					p(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
					p(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
				Else
					NP.ZA = 0
					p(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					p(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
				End If
		End Select
	End Sub

	Private Sub TX_IN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TX_IN.Click
		Dim Index As Short = TX_IN.GetIndex(eventSender)

		TX_IN(Index).SelectionStart = 0
		TX_IN(Index).SelectionLength = Len(TX_IN(Index).Text)
	End Sub

	Private Sub TX_IN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TX_IN.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = TX_IN.GetIndex(eventSender)
		' Box 0 is not filtered at all. In the other boxes, keys 8 and 16 pass through, and Enter
		' moves to the next box up to box 4.
		If Index Then
			If KeyAscii = 8 Or KeyAscii = 16 Then GoTo EventExitSub
			If KeyAscii = 13 Then
				KeyAscii = 0
				If Index < 4 Then
					Index = Index + 1
					TX_IN_Click(TX_IN(Index), New System.EventArgs())
					TX_IN(Index).Focus()
				End If
			Else
				' Allows '-', '.' and digits (codes 45, 46 and 48 to 57) and drops '/' (47). Boxes
				' 1 and 2 also drop the minus sign.
				If (KeyAscii < 45 Or KeyAscii = 47 Or KeyAscii > 57) Then KeyAscii = 0
				If (Index = 1 Or Index = 2) And KeyAscii = 45 Then KeyAscii = 0
			End If
		End If
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Tx_lbl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tx_lbl.Click
		Dim Index As Short = Tx_lbl.GetIndex(eventSender)

		Tx_lbl(Index).SelectionStart = 0
		Tx_lbl(Index).SelectionLength = Len(Tx_lbl(Index).Text)
	End Sub

	Private Sub Tx_lbl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tx_lbl.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Tx_lbl.GetIndex(eventSender)
		If KeyAscii = 8 Or KeyAscii = 16 Then
		ElseIf KeyAscii = 13 Then 
			KeyAscii = 0
			If Index = 0 Then
				Tx_lbl_Click(Tx_lbl(1), New System.EventArgs())
				Tx_lbl(1).Focus()
			End If
		Else
			' The length is checked before the new key is added, so a box already holding 160
			' characters accepts no further typed characters.
			If Len(Tx_lbl(Index).Text) = 160 Then
				MsgBox("ラベルは１６０文字までです")
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Tx1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tx1.TextChanged
		Dim Index As Short = Tx1.GetIndex(eventSender)
		Dim ITE As Short

		' Tflg is 0 while vs1_Change clears and refills the grid. Without this check, clearing a
		' row would store Val("") = 0 into TL.
		If Tflg = 0 Then GoTo EventExitSub
		'//ツール番号のﾁｪｯｸ

		ITE = Dtop + Index
		' Rows below the last tool have no TL entry to update.
		If ITE > Tmax Then GoTo EventExitSub

		TL(ITE).SZ = Val(Tx1(Index).Text)
EventExitSub: 
	End Sub

	Private Sub Tx1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tx1.Enter
		Dim Index As Short = Tx1.GetIndex(eventSender)
		Tx1(Index).SelectionStart = 0
		Tx1(Index).SelectionLength = Len(Tx1(Index).Text)
	End Sub

	Private Sub Tx1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tx1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Tx1.GetIndex(eventSender)
		Dim ITE As Short

		ITE = Dtop + Index
		' Rows past Tmax accept no keys at all.
		If ITE > Tmax Then
			KeyAscii = 0
			GoTo EventExitSub
		End If

		If KeyAscii = 8 Or KeyAscii = 16 Then GoTo EventExitSub
		' Only digits, '.' and Enter get past this filter.
		If KeyAscii <> 13 And KeyAscii <> 46 And (KeyAscii < 48 Or KeyAscii > 57) Then KeyAscii = 0
		If KeyAscii = 13 Then
			On Error GoTo L1
			' On the last visible row (14), Enter scrolls by one and repaints. Focus stays on row
			' 14, which now shows the next tool.
			If Index < 14 Then
				Tx1(Index + 1).Focus()
			Else
				If Index = 14 And Tmax = 14 Then
					KeyAscii = 0
					GoTo EventExitSub
				End If
				' Maximum - LargeChange + 1 is the highest value the scrollbar can reach. For
				' example, with Maximum 29 and LargeChange 15 it is 15, so Dtop can reach 15 and
				' the grid can show TL(15) to TL(29).
				If VS1.Value < VS1.Maximum - VS1.LargeChange + 1 Then
					VS1.Value = VS1.Value + 1
					vs1_Change(VS1.Value)
					Tx1(Index).SelectionStart = 0
					Tx1(Index).SelectionLength = Len(Tx1(Index).Text)
				End If
			End If
			KeyAscii = 0
			GoTo EventExitSub
' If moving focus raises an error, focus falls back to row 0.
L1: 
			Tx1(0).Focus()
		End If 
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Txt1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt1.Click
		Dim Index As Short = Txt1.GetIndex(eventSender)
		Txt1(Index).SelectionStart = 0
		Txt1(Index).SelectionLength = Len(Txt1(Index).Text)
	End Sub

	Private Sub Txt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Txt1.GetIndex(eventSender)
		' Enter is not discarded here. In box 0 it also moves to box 1 with its text selected.
		If KeyAscii = 13 Then
			If Index = 0 Then
				Txt1_Click(Txt1(1), New System.EventArgs())
				Txt1(1).Focus()
			End If
		Else
			If KeyAscii = 8 Or KeyAscii = 16 Then GoTo EventExitSub
			If KeyAscii < 48 Or KeyAscii > 57 Then
				KeyAscii = 0
			Else
				' Allows at most three digits: a fourth digit is refused once the box holds three
				' characters.
				If Len(Txt1(Index).Text) > 2 Then KeyAscii = 0
			End If
		End If
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub vs1_Change(ByVal newScrollValue As Integer)
		Dim ITE As Short
		On Error GoTo EventErrHandler
		' Also returns early while a repaint is in progress, or before Tflg is first set.
		If Tflg = 0 Then GoTo EventExitSub
		Tflg = 0
		Dtop = newScrollValue
		For ITE = 0 To 14
			L1(ITE).Text = ""
			L2(ITE).Text = ""
			Tx1(ITE).Text = ""
		Next 
		For ITE = 0 To 14
			Dim d As Short
			d = Dtop + ITE
			' Entries with a tool number of 0 leave their row blank. Format "0.0##" shows 2 as
			' "2.0" and 1.23456 as "1.235".
			If TL(d).t <> 0 Then
				L1(ITE).Text = Trim(Str(TL(d).t)) '//工具№名
				L2(ITE).Text = Trim(Str(TL(d).CNT))
				Tx1(ITE).Text = Trim(Format(TL(d).SZ, "0.0##"))
			End If
		Next 
		Tflg = 1
		Exit Sub
' Resume Next carries on after the failing statement, so the rest of the repaint still runs after
' the message.
EventErrHandler: 
		MsgBox(CStr(Err.Number) & Err.Description, , "VS1 エラー")
		Resume Next
EventExitSub: 
	End Sub

	Private Sub vs1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS1.Scroll
		Select Case eventArgs.Type
			' Repaints only once, when scrolling ends, instead of on every intermediate step.
			Case System.Windows.Forms.ScrollEventType.EndScroll
				vs1_Change(eventArgs.NewValue)
		End Select
	End Sub

	Private Sub ZERO_SP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZERO_SP.Click
		' Toggles NP.ZERO and swaps the button caption to match.
		If NP.ZERO = 0 Then
			NP.ZERO = 1
			ZERO_SP.Text = UpgradeUtility.ResourcesGetString(9039)
		Else
			NP.ZERO = 0
			ZERO_SP.Text = UpgradeUtility.ResourcesGetString(2799)
		End If
	End Sub

	Private Sub TOOL_CAN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TOOL_CAN.Click
		Dim Index As Integer
		For Index = 0 To 3
			Cmd3(Index).Enabled = True
		Next Index
		F20.Visible = False
	End Sub

	Private Sub TOOL_IN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TOOL_IN.Click
		Dim Row As Double
		Dim MAX As Integer
		Dim Cnt As Integer
		Dim J As Integer
		Dim s As String
		Dim SS As String
		Dim Bff(20) As String
		Dim K As Integer
		Dim bf_mm_code As String
		Dim ErrNo As Integer
		Dim ErrDs As String
		On Error GoTo ErrorTool_in
		Row = Val(Txt4.Text)
		' Row is the 1-based column (1 to 20) to read from each line of the file.
		If Row < 1 Or Row > 20 Then
			MsgBox(UpgradeUtility.ResourcesGetString(9003), , UpgradeUtility.ResourcesGetString(1562))
			Txt4.Focus()
			Exit Sub
		End If
		MAX = 0
		Cnt = 0
		J = 0
		If Opt2(0).Checked = True Then
			bf_mm_code = ","
		Else
			bf_mm_code = " "
		End If
		FileOpen(1, TOOLname, OpenMode.Input)
		' Blank lines are skipped. Each other line is split into Bff(1..20), and Bff(0) is not
		' used.
		Do Until EOF(1)
			s = LineInput(1)
			s = Trim(s)
			If s = "" Then GoTo L3
			For J = 1 To 20
				Bff(J) = ""
			Next
			'//１ラインの値をバッファーに入れる
			For J = 1 To 20
				K = InStr(s, bf_mm_code)
				' With no delimiter left, the rest of the line becomes field J. If the first line
				' has only one field and Row is not 1, the user is asked once whether to go on;
				' answering No jumps to the cleanup.
				If K < 1 Then
					If Row <> 1 And J = 1 And Cnt = 0 Then
						If MsgBox(UpgradeUtility.ResourcesGetString(9011) & vbLf & UpgradeUtility.ResourcesGetString(4367), vbYesNo, UpgradeUtility.ResourcesGetString(5360)) = vbNo Then GoTo ErrorTool_in
						Cnt = 1
					End If
					Bff(J) = s
					Exit For
				End If
				' K = 1 means the field is empty, so Bff(J) stays "". Trimming after each cut
				' merges runs of spaces when space is the delimiter.
				If K > 1 Then
					Bff(J) = Microsoft.VisualBasic.Left(s, K - 1)
				End If
				If K < Len(s) Then
					s = Microsoft.VisualBasic.Right(s, Len(s) - K)
				Else
					s = ""
				End If
				s = Trim(s)
				If s = "" Then Exit For
			Next J
			If Bff(Row) <> "" Then
				s = Bff(Row)
				' Each positive value fills the next TL slot, starting at 0. Only SZ is set here.
				If Val(s) > 0 Then
					If (MAX > Tmax) Then
						MsgBox(UpgradeUtility.ResourcesGetString(9008) & "  TOOL=" & Str(MAX + 1) & vbLf & UpgradeUtility.ResourcesGetString(3575), , UpgradeUtility.ResourcesGetString(1562))
						GoTo ErrorTool_in
					End If
					If (Len(s) > 2 And Microsoft.VisualBasic.Right(s, 2) = "mm") Or Microsoft.VisualBasic.Right(s, 2) = "MM" Then
						s = Microsoft.VisualBasic.Left(s, Len(s) - 2)
					End If
					'//mmの時
					If Opt3_0.Checked = True Then
						TL(MAX).SZ = Val(s)
					Else
						TL(MAX).SZ = Val(s) * 25.4
					End If

					s = Trim(s)
					' A "mil" suffix overrides the earlier value, so "20mil" becomes 20 * 0.0254 =
					' 0.508.
					If Len(s) > 3 Then
						If Microsoft.VisualBasic.Right(s, 3) = "mil" Or Microsoft.VisualBasic.Right(s, 3) = "Mil" Then
							s = Microsoft.VisualBasic.Left(s, Len(s) - 3)
							TL(MAX).SZ = Val(s) * 0.0254
						End If
					End If
					MAX = MAX + 1
				End If
			End If
L3: 
		Loop 
' Normal end of file and any error both arrive here. Err.Number is 0 when no error occurred, which
' decides which message is shown at the end.
ErrorTool_in: 
		ErrNo = Err.Number
		ErrDs = Err.Description
		FileClose(1)
		VS1.Value = 0
		vs1_Change(0)
		For J = 0 To Tmax
			' While Tflg is 1, each of these assignments passes through Tx1_TextChanged. That
			' stores the 3-decimal value shown in the box back into TL, so 0.0762 is stored as
			' 0.076.
			If J <= 14 Then Tx1(J).Text = Trim(Format(TL(J).SZ, "0.0##"))
		Next
		F20.Visible = False
		For J = 0 To 3
			Cmd3(J).Enabled = True
		Next J
		If ErrNo <> 0 Then
			MsgBox(CStr(ErrNo) & ErrDs, , UpgradeUtility.ResourcesGetString(1562))
		ElseIf MAX = 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(2836), , UpgradeUtility.ResourcesGetString(5360))
		Else
			MsgBox(UpgradeUtility.ResourcesGetString(3569), , UpgradeUtility.ResourcesGetString(5360))
		End If
	End Sub

	Private Sub Txt4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt4.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		' Enter moves focus to the import button. Other keys are limited to digits, with 8 and 16
		' allowed through.
		If KeyAscii = 13 Then
			TOOL_IN.Focus()
			KeyAscii = 0
		ElseIf KeyAscii = 8 Or KeyAscii = 16 Then
		Else
			If KeyAscii < 48 Or KeyAscii > 57 Then KeyAscii = 0
		End If
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub Laynm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Laynm.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		' Every key is discarded, so the box cannot be changed by typing.
		KeyAscii = 0
		e.Handled = True
	End Sub

	Private Sub Txt2_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2_0.Click, Txt2_1.Click
		' Txt2_0 and Txt2_1 are located by their position in the Txt2 collection.
		Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.TextBox)(sender, Txt2)
		Txt2(Index).SelectionStart = 0
		Txt2(Index).SelectionLength = Len(Txt2(Index).Text)
	End Sub
	Private Sub Txt2_0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2_0.KeyPress, Txt2_1.KeyPress
		Dim Index As Short = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.TextBox)(sender, Txt2)
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If KeyAscii = 13 Then
			If Index = 0 Then
				Txt2_0_Click(Txt2_1, New System.EventArgs())
				Txt2(1).Focus()
			End If
		ElseIf KeyAscii = 8 Or KeyAscii = 16 Then 
		Else
			If KeyAscii < 48 Or KeyAscii > 57 Then
				KeyAscii = 0
			Else
				' Allows at most three digits.
				If Len(Txt2(Index).Text) > 2 Then
					KeyAscii = 0
				End If
			End If
		End If
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub Txt3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt3.Click
		Txt3.SelectionStart = 0
		Txt3.SelectionLength = Len(Txt3.Text)
	End Sub
	Private Sub Txt3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Dim K As Long
		If KeyAscii = 13 Then
			' Enter is accepted only if the value is at least ST_Max; otherwise a message is shown
			' and focus stays in the box. Enter leaves the handler early, so it is never
			' discarded.
			K = Val(Txt3.Text)
			If K < ST_Max Then
				MsgBox(UpgradeUtility.ResourcesGetString(8538) & Str(ST_Max) & UpgradeUtility.ResourcesGetString(8539), , UpgradeUtility.ResourcesGetString(7228))
				Txt3.Focus()
			Else
				Cmd4(0).Focus()
			End If
			Exit Sub
		End If
		If KeyAscii = 8 Or KeyAscii = 16 Then Exit Sub
		If KeyAscii < 48 Or KeyAscii > 57 Then
			KeyAscii = 0
		Else
			' Allows at most four digits.
			If Len(Txt3.Text) > 3 Then KeyAscii = 0
		End If
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
End Class
