' Event handlers for the form's text boxes and its vertical scroll bar. The Txt7 and Txt88 arrays
' are two parallel columns of ten rows (index 0 to 9). Each row is saved into the Otxt and Ntxt
' arrays at slot Men + Index - 1, so Men sets which stretch of the arrays the rows show. KeyPress
' handlers filter characters and KeyDown handlers handle Enter and the arrow keys, with focus
' moving left to right and then to the next row. The scroll handlers turn a scroll value into Bufp
' and redraw through Reset_Renamed and Adisp.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checks the trimmed text length against a limit chosen by the option buttons: 30 for Opt5(0),
	''' 15 for Opt3(1) and 7 for Opt3(2), tested in that order. On the first limit exceeded it shows
	''' a message and puts focus back. Empty text and text within the limit pass silently.
	''' </summary>
	Private Sub Txt6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt6.Leave
		
		Dim st As String
		st = Trim(Txt6.Text)
		If st = "" Then Exit Sub
		
		If Opt5(0).Checked And Len(st) > 30 Then
			MsgBox(st & Common.UpgradeUtility.ResourcesGetString(471), 0, Common.UpgradeUtility.ResourcesGetString(5971))
		ElseIf Opt3(1).Checked And Len(st) > 15 Then 
			MsgBox(st & Common.UpgradeUtility.ResourcesGetString(608), 0, Common.UpgradeUtility.ResourcesGetString(5971))
		ElseIf Opt3(2).Checked And Len(st) > 7 Then 
			MsgBox(st & Common.UpgradeUtility.ResourcesGetString(570), 0, Common.UpgradeUtility.ResourcesGetString(5971))
		Else
			Exit Sub
		End If
		Txt6.Focus()
	End Sub
	''' <summary>
	''' Menflg being set stops edits from reaching Otxt, so rows can be filled while it is set
	''' without changing stored data. Example: Men = 11 and Index = 2 write slot 12.
	''' </summary>
	Private Sub Txt7_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt7.TextChanged
		
		If Menflg Then Exit Sub
        Dim Index As Short = Txt7.GetIndex(eventSender)

        Dim j As Short
		j = Men + Index - 1
        Otxt(j) = Trim(Txt7.Item(Index).Text)
		
	End Sub
	
	Private Sub Txt7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt7.Enter
        Dim Index As Short = Txt7.GetIndex(eventSender)
        Txt7.Item(Index).SelectionStart = 0
        Txt7.Item(Index).SelectionLength = Len(Txt7.Item(Index).Text)
    End Sub

    ''' <summary>
    ''' Enter on an empty row copies the previous slot's value, splits it with MojiSep, and writes
    ''' Sig followed by Kcnt plus one. Enter on a non-empty row left-pads Kcnt with zeros to the
    ''' length set in Npara for the option chosen in Opt8. Writing Text raises TextChanged, which
    ''' stores the new value in Otxt.
    ''' </summary>
    Private Sub Txt7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt7.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = Txt7.GetIndex(eventSender)
        Dim Sig, Ref_Renamed As String
        Dim Kcnt As String
        Sig = "" : Ref_Renamed = "" : Kcnt = ""
        Select Case KeyCode
            Case Keys.Enter
                Ref_Renamed = Trim(Txt7.Item(Index).Text)
                If Ref_Renamed = "" Then
                    Dim j As Short
                    j = Men + Index - 1
                    ' Slot 0 has no earlier slot to copy from, so the row stays empty.
                    If j <> 0 Then
                        Ref_Renamed = Otxt(j - 1)
                        MojiSep(Ref_Renamed, Sig, Kcnt)
                        ' Val drops leading zeros, and Trim removes the sign space that Str adds.
                        ' Kcnt "009" gives "10".
                        Txt7.Item(Index).Text = Sig & Trim(Str(Val(Kcnt) + 1))
                    End If
                Else
                    If Opt8(0).Checked Then
                        If Npara.SigZeroflg = 1 Then
                            MojiSep(Ref_Renamed, Sig, Kcnt)
                            ' Example: SigZerolen = 5 and Kcnt "42" give cnt = 3 and Sig &
                            ' "00042". Text with no Kcnt part, or a Kcnt already long enough, is
                            ' left unchanged.
                            If Kcnt <> "" And Len(Kcnt) < Npara.SigZerolen Then
                                Dim cnt As Short
                                cnt = Npara.SigZerolen - Len(Kcnt)
                                Txt7.Item(Index).Text = Sig & New String("0", cnt) & Kcnt
                            End If
                        End If
                    ElseIf Opt8(1).Checked Then 
                        If Npara.RefZeroflg = 1 Then
                            MojiSep(Ref_Renamed, Sig, Kcnt)
                            If Kcnt <> "" And Len(Kcnt) < Npara.RefZerolen Then
                                Dim cnt As Short
                                cnt = Npara.RefZerolen - Len(Kcnt)
                                Txt7.Item(Index).Text = Sig & New String("0", cnt) & Kcnt
                            End If
                        End If
                    End If
                End If
                Txt88.Item(Index).Focus()
            ' Left arrow (37) does nothing in this column. Right arrow (39) saves the row and
            ' moves to the same row in Txt88.
            Case 37
                Exit Sub
            Case 38
                ' Up and down arrows save the current row before moving, and stop at the first row
                ' (0) and the last row (9).
                If Index = 0 Then Exit Sub
                Txt7_TextChanged(Txt7.Item(Index), New System.EventArgs())
                Txt7.Item(Index - 1).Focus()
            Case 39
                Txt7_TextChanged(Txt7.Item(Index), New System.EventArgs())
                Txt88.Item(Index).Focus()
            Case 40 '40'Down Arrow Key
                If Index = 9 Then Exit Sub
                Txt7_TextChanged(Txt7.Item(Index), New System.EventArgs())
                Txt7.Item(Index + 1).Focus()
        End Select
    End Sub
	
	''' <summary>
	''' Keeps backspace (8), carriage return (13), code 16 and printable ASCII 0x20 to 0x7E, spaces
	''' included. Any other character becomes 0 and is marked Handled so the box never receives it.
	''' </summary>
	Private Sub Txt7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt7.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Txt7.GetIndex(eventSender)
        If KeyAscii <> 8 And KeyAscii <> 13 And KeyAscii <> 16 Then
            If KeyAscii < &H20s Or KeyAscii > &H7Es Then
                KeyAscii = 0
            End If
        End If
		
		' Enter is swallowed so the box does not beep or take the character, and focus moves to
		' the same row in Txt88.
		If KeyAscii = 13 Then
			KeyAscii = 0
			Txt88.Item(Index).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	''' <summary>
	''' Leave saves the row even while Menflg is set, unlike TextChanged.
	''' </summary>
	Private Sub Txt7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt7.Leave
        Dim Index As Short = Txt7.GetIndex(eventSender)
        Dim j As Short
        j = Men + Index - 1
        Otxt(j) = Trim(Txt7.Item(Index).Text)
	End Sub
	
	''' <summary>
	''' Accepts 0x21 to 0x7E, so spaces are rejected, plus backspace and code 16. Enter checks a
	''' 15-character limit: text that is too long shows a message and keeps focus. Otherwise focus
	''' moves from box 0 to box 1, and from box 1 to Cmd17(0).
	''' </summary>
	Private Sub Txt8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt8.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Txt8.GetIndex(eventSender)
		If KeyAscii = 8 Or KeyAscii = 16 Then
		ElseIf KeyAscii <> 13 Then 
			If KeyAscii < &H21s Or KeyAscii > &H7Es Then
				KeyAscii = 0
			End If
		ElseIf KeyAscii = 13 Then 
			KeyAscii = 0
            Dim st As String : st = Trim(Txt8.Item(Index).Text)
			If Len(st) > 15 Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(6651), 0, Common.UpgradeUtility.ResourcesGetString(1562))
				Txt8.Item(Index).Focus()
			ElseIf Index = 0 Then 
				Txt8.Item(1).Focus()
			Else
				Cmd17(0).Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	''' <summary>
	''' Same slot mapping as Txt7, but writes Ntxt.
	''' </summary>
	Private Sub Txt88_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt88.TextChanged
		
		If Menflg Then Exit Sub
        Dim Index As Short = Txt88.GetIndex(eventSender)
		
		Dim j As Short
		j = Men + Index - 1
        Ntxt(j) = Trim(Txt88.Item(Index).Text)
	End Sub
	
	Private Sub Txt88_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt88.Enter
        Dim Index As Short = Txt88.GetIndex(eventSender)
        Txt88.Item(Index).SelectionStart = 0
        Txt88.Item(Index).SelectionLength = Len(Txt88.Item(Index).Text)
    End Sub

    ''' <summary>
    ''' Same Enter logic as Txt7_KeyDown, reading Ntxt for the previous slot. After Enter focus
    ''' moves to Txt7 on the next row.
    ''' </summary>
    Private Sub Txt88_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt88.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = Txt88.GetIndex(eventSender)
        Dim Sig, Ref_Renamed As String
        Dim Kcnt As String
        Sig = "" : Ref_Renamed = "" : Kcnt = ""
		
		Select Case KeyCode
			Case Keys.Enter
                Ref_Renamed = Trim(Txt88.Item(Index).Text)
                If Ref_Renamed = "" Then
                    Dim j As Short
                    j = Men + Index - 1
                    If j <> 0 Then
                        Ref_Renamed = Ntxt(j - 1)
                        MojiSep(Ref_Renamed, Sig, Kcnt)
                        Txt88.Item(Index).Text = Sig & Trim(Str(Val(Kcnt) + 1))
                    End If
                Else
                    If Opt8(0).Checked Then
                        If Npara.SigZeroflg = 1 Then
                            MojiSep(Ref_Renamed, Sig, Kcnt)
                            If Kcnt <> "" And Len(Kcnt) < Npara.SigZerolen Then
                                Dim cnt As Short
                                cnt = Npara.SigZerolen - Len(Kcnt)
                                Txt88.Item(Index).Text = Sig & New String("0", cnt) & Kcnt
                            End If
                        End If
                    ElseIf Opt8(1).Checked Then 
                        If Npara.RefZeroflg = 1 Then
                            MojiSep(Ref_Renamed, Sig, Kcnt)
                            If Kcnt <> "" And Len(Kcnt) < Npara.RefZerolen Then
                                Dim cnt As Short
                                cnt = Npara.RefZerolen - Len(Kcnt)
                                Txt88.Item(Index).Text = Sig & New String("0", cnt) & Kcnt
                            End If
                        End If
                    End If
                End If
                Index = Index + 1
                ' Past the last row it runs the Lb66(1) click handler and wraps focus to row 0.
                If Index = 10 Then Lb66_Click(Lb66.Item(1), New System.EventArgs()) : Index = 0
                Txt7.Item(Index).Focus()
            ' Left arrow saves the row and goes back to Txt7 on the same row. Right arrow (39)
            ' does nothing, because this is the rightmost column.
            Case 37
                Txt88_TextChanged(Txt88.Item(Index), New System.EventArgs())
                Txt7.Item(Index).Focus()
			Case 38
				If Index = 0 Then Exit Sub
				Txt88_TextChanged(Txt88.Item(Index), New System.EventArgs())
				Txt88.Item(Index - 1).Focus()
			Case 39
				Exit Sub
			Case 40 '40'Down Arrow Key
				If Index = 9 Then Exit Sub 
				Txt88_TextChanged(Txt88.Item(Index), New System.EventArgs())
				Txt88.Item(Index + 1).Focus()
		End Select
	End Sub
	
	''' <summary>
	''' Allows only digits, A to Z, a to z, and the characters + - @ _, plus backspace and code 16.
	''' The range 0x30 to 0x7A is accepted minus the gaps 0x3A to 0x40 and 0x5B to 0x60.
	''' </summary>
	Private Sub Txt88_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt88.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Txt88.GetIndex(eventSender)
		If KeyAscii = 8 Or KeyAscii = 16 Or KeyAscii = 43 Or KeyAscii = 45 Or KeyAscii = 64 Or KeyAscii = 95 Then
		ElseIf KeyAscii <> 13 Then 
			If KeyAscii < &H30s Or KeyAscii > &H7As Then
				KeyAscii = 0
			ElseIf KeyAscii > &H39s And KeyAscii < &H41s Then 
				KeyAscii = 0
			ElseIf KeyAscii > &H5As And KeyAscii < &H61s Then 
				KeyAscii = 0
			End If
		ElseIf KeyAscii = 13 Then 
			KeyAscii = 0
			' On the last row (9) the index reaches 10 and no focus move happens.
			Index = Index + 1
			If Index <> 10 Then Txt7.Item(Index).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Txt88_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt88.Leave
        Dim Index As Short = Txt88.GetIndex(eventSender)
        Dim j As Short
        j = Men + Index - 1
        Ntxt(j) = Trim(Txt88.Item(Index).Text)
	End Sub
	
	''' <summary>
	''' Accepts # $ % (0x23 to 0x25), digits and letters, plus control codes 8, 13 and 16. Enter is
	''' not set to 0 here, so it still reaches the box. It moves focus from box 0 to box 1, and from
	''' box 1 to Cmd18(0).
	''' </summary>
	Private Sub Txt9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt9.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Txt9.GetIndex(eventSender)
        Dim j As Short
		
		If KeyAscii >= &H23s And KeyAscii <= &H25s Then
		ElseIf KeyAscii <> 8 And KeyAscii <> 13 And KeyAscii <> 16 Then 
			If KeyAscii < &H30s Then
				KeyAscii = 0
			ElseIf KeyAscii > &H39s And KeyAscii < &H41s Then 
				KeyAscii = 0
			ElseIf KeyAscii > &H5As And KeyAscii < &H61s Then 
				KeyAscii = 0
			ElseIf KeyAscii > &H7As Then 
				KeyAscii = 0
			End If
		ElseIf KeyAscii = 13 Then 
            Dim st As String : st = Trim(Txt9.Item(Index).Text)
			j = Index + 1
			If j = 1 Then Txt9.Item(1).Focus()
			If j = 2 Then Cmd18(0).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	''' <summary>
	''' Does nothing while Scrol is 0 or Kexe is set. Otherwise it clears Click_Renamed, calls
	''' Reset_Renamed, and maps the scroll value onto a start position Bufp from 1 to about Bufend -
	''' Hcnt + 1.
	''' </summary>
	Private Sub VS1_Change(ByVal newScrollValue As Integer)
		If Scrol = 0 Then Exit Sub
		If Kexe Then Exit Sub 
		Click_Renamed = 0
		Call Reset_Renamed()
		' Example: Bufend = 100, Hcnt = 10, Maximum = 100 and LargeChange = 10 give a divisor of
		' 91. A value of 45 gives Fix(45 * 90 / 91) + 1 = 45.
		Bufp = Fix(newScrollValue * (Bufend - Hcnt) / (VS1.Maximum - VS1.LargeChange + 1)) + 1
		' Forces the top of the range to start exactly at position 1.
		If newScrollValue = 1 Then Bufp = 1
		Call Adisp()
	End Sub
	
	''' <summary>
	''' Same mapping as VS1_Change. DoEvents lets pending window messages run before Adisp redraws,
	''' which keeps the form responsive while the thumb is dragged.
	''' </summary>
	Private Sub VS1_Scroll_Renamed(ByVal newScrollValue As Integer)
		If Scrol = 0 Then Exit Sub
		If Kexe Then Exit Sub 
		Click_Renamed = 0
		Call Reset_Renamed()
		Bufp = Fix(newScrollValue * (Bufend - Hcnt) / (VS1.Maximum - VS1.LargeChange + 1)) + 1
		If newScrollValue = 1 Then Bufp = 1
		System.Windows.Forms.Application.DoEvents()
		Call Adisp()
	End Sub
	
End Class
