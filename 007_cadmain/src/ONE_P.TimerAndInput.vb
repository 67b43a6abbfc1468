' Drives the blinking feedback and the numeric entry boxes of this form. A timer redraws the
' selected line or arc, or flashes a message, in alternating black and white while a matching menu
' mode is active. The zh text-box array follows a fixed cycle: Enter snapshots the text, KeyPress
' filters characters and moves focus on Return, Leave range-checks the value and either reformats
' it or restores the snapshot with a beep. first_sw and back_text carry that snapshot between
' these handlers, and the global MENU_code chooses which navigation paths and limits apply.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DataSetLibrary.FilePackage
Imports Common

Partial Friend Class ONE_P
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
#End Region
	''' <summary>
	''' Stays 0 until the first accepted keystroke since focus or a reset; KeyPress then takes the
	''' snapshot and sets it to 1, so later keystrokes keep the original text.
	''' </summary>
	Dim first_sw As Short
	''' <summary>
	''' Text before editing; Escape and a failed Leave check put it back.
	''' </summary>
	Dim back_text As String
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim VCOL As Integer
		Dim Scode As Short
		Dim TFDT As TFDATA


		' Stopped while drawing so ticks cannot overlap; the early return for menu 52 skips the
		' re-enable below, so the timer stays off.
		Timer1.Enabled = False
		
		
		If MENU_code = 52 Then Return
		
		' BL_SW flips on every tick, so successive 600 ms ticks draw in black (&H0) then white
		' (&HFFFFFF), making the element flash.
		If BL_SW = 1 Then
			BL_SW = 0
			Timer1.Interval = 600
			VCOL = &H0
		Else
			BL_SW = 1
			Timer1.Interval = 600
			VCOL = &HFFFFFF
		End If
		
		
		Select Case MENU_code
			Case 37, 38
				' A negative SEL_ORG_SW means the cut points are used: SCUT(0),SCUT(1) and
				' SCUT(2),SCUT(3) hold the two points that DLINE reads below.
				If SEL_ORG_SW < 0 Then CUT_POINT()
				
				' D_code is switched to the element's own code for drawing and restored
				' afterwards, so blinking leaves the global code unchanged.
				Scode = D_code
				TFDT = TF_DT(PData(0).Index)
				D_code = TFDT.DCD
				DCODE_HABA_SET()
				If SEL_ORG_SW >= 0 Then
					DLINE(PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, VCOL, 0)
				ElseIf MENU_code = 37 Then
					DLINE(PData(0).X1, PData(0).Y1, SCUT(0), SCUT(1), VCOL, 0)
					DLINE(SCUT(2), SCUT(3), PData(0).X2, PData(0).Y2, VCOL, 0)
				Else
					DLINE(PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, &HFFFFFF, 0)
					DLINE(SCUT(0), SCUT(1), SCUT(2), SCUT(3), VCOL, 0)
					
				End If
				D_code = Scode
			' Same save and restore of D_code; also sets the panel colour and draw mode first,
			' then draws a line when TYP is 1 and an arc otherwise.
			Case 111
				Scode = D_code
				TFDT = TF_DT(PData(0).Index)
				D_code = TFDT.DCD
				
				DCODE_HABA_SET()
				DCODE = D_code
				
				work_dw.P1.ForeColor = System.Drawing.ColorTranslator.FromOle(VCOL)
				CType(CType(work_dw, HasPanelGraphics).P1Graphics, Vb6Graphics).DrawMode = GMN_MODE
				
				If PData(0).TYP = 1 Then
					DLINE(PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, VCOL, 0)
				Else
					DISP_ARC(2, 4, PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, PData(0).R, VCOL, 0)
					CType(work_dw, HasPanelGraphics).P1Graphics.PSet(0, 0, 0)
				End If
				D_code = Scode
			Case Else
				' In all other menus the info message appears and disappears in step with BL_SW.
				If BL_SW = 0 Then
					inf_msg.Visible = False
				Else
					inf_msg.Visible = True
				End If
		End Select
		
		Timer1.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Buttons 0 and 2 force zh(9) positive or negative, and buttons 1 and 3 force zh(8) negative
	''' or positive. A zero value is left alone. Example: zh(8) "-3.5" with button 3 becomes "
	''' 3.5".
	''' </summary>
	Private Sub ya_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ya.Click
		Dim Index As Short = ya.GetIndex(eventSender)
		Dim X_LEN As Single
		Dim Y_LEN As Single
		
		
		X_LEN = Math.Abs(Val(zh(8).Text))
		Y_LEN = Math.Abs(Val(zh(9).Text))
		
		Select Case Index
			Case 0, 2
				If Y_LEN = 0 Then Exit Sub
				If Index = 0 Then
					zh(9).Text = "  " & CStr(Y_LEN)
				Else
					zh(9).Text = "  " & CStr(-Y_LEN)
				End If
			Case 1, 3
				If X_LEN = 0 Then Exit Sub
				If Index = 1 Then
					zh(8).Text = "  " & CStr(-X_LEN)
				Else
					zh(8).Text = "  " & CStr(X_LEN)
				End If
		End Select
	End Sub
	
	Private Sub ya_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ya.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Integer division by &H10000 moves the modifier bits of KeyData into the low bits, so
		' Shift is 1, Control 2 and Alt 4.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = ya.GetIndex(eventSender)
		
		key_in_proc(KeyCode, Shift)
		
	End Sub
	
	
	Private Sub Z_TYP_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Z_TYP.SelectedIndexChanged
		
		' Only the first character of the text is read. Val gives 0 for a non-digit, which selects
		' the full set of type letters; a digit above 8 leaves SEL_ZUKEI_TYP unchanged.
		Select Case CShort(Val(Strings.Left(Z_TYP.Text, 1)))
			Case 0
				SEL_ZUKEI_TYP = "192ACD346H"
			Case 1
				SEL_ZUKEI_TYP = "2C"
			Case 2
				SEL_ZUKEI_TYP = "19"
			Case 3
				SEL_ZUKEI_TYP = "A34"
			Case 4
				SEL_ZUKEI_TYP = "6"
			Case 5
				SEL_ZUKEI_TYP = "C"
			Case 6
				SEL_ZUKEI_TYP = "H"
			Case 7
				SEL_ZUKEI_TYP = "K"
			Case 8
				SEL_ZUKEI_TYP = "D"
		End Select
	End Sub
	
	Private Sub Z_TYP_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Z_TYP.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		key_in_proc(KeyCode, Shift)
	End Sub
	
	Private Sub ZH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zh.Enter
		Dim Index As Short = zh.GetIndex(eventSender)
		' Selecting all the text lets the first keystroke replace it; the snapshot taken here lets
		' Escape undo the edit.
		zh(Index).SelectionStart = 0
		zh(Index).SelectionLength = Len(zh(Index).Text)
		first_sw = 0
		back_text = zh(Index).Text
	End Sub
	
	Private Sub ZH_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles zh.KeyDown
		Dim Index As Short = zh.GetIndex(eventSender)
		Dim i As Short
		
		' In menu 0, boxes 26 to 29 ignore these keys.
		If MENU_code = 0 And (Index > 25 And Index < 30) Then Exit Sub
		
		
		' Matching on KeyData means a key held with a modifier, such as Shift+Down, matches no
		' case.
		Select Case eventArgs.KeyData
			Case System.Windows.Forms.Keys.Space
				key_in_proc(eventArgs.KeyCode, CShort(eventArgs.Shift))
			Case System.Windows.Forms.Keys.Escape
				' An empty snapshot makes Escape do nothing.
				If Len(back_text) > 0 Then
					zh(Index).Text = back_text
					zh(Index).SelectionStart = 0
					zh(Index).SelectionLength = Len(zh(Index).Text)
					first_sw = 0
				End If
				
			Case System.Windows.Forms.Keys.Down
				' Down moves through closed loops: 0 to 3 wraps to 0, 7 to 9 wraps to 7, and 10
				' (or 14 in menu 1) to 19 wraps back to 10 (or 14). Up walks the same loops in
				' reverse.
				If MENU_code < 3 Or MENU_code = 32 Or MENU_code = 40 Then
					i = Index + 1
					If i = 10 Then i = 7
					If i = 20 Then i = IIf(MENU_code = 1, 14, 10)
					If i = 4 Then i = 0
					zh(i).Focus()
					first_sw = 0
					back_text = ""
				End If
				
			Case System.Windows.Forms.Keys.Up
				If MENU_code < 3 Or MENU_code = 32 Or MENU_code = 40 Then
					i = Index - 1
					If i = 6 Then i = 9
					If MENU_code = 1 And Index = 14 Then i = 19
					If Not (MENU_code = 1) And Index = 10 Then i = 19
					If i < 0 Then i = 3
					zh(i).Focus()
					first_sw = 0
					back_text = ""
				End If
		End Select
	End Sub
	
	Private Sub ZH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles zh.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short
		Dim MODE_F As Short
		Dim DATA1 As Single
		Dim DATA2 As Single

		Index = zh.GetIndex(eventSender)
		
		' In other menus keys are filtered only while mouse_move_lock_sw is set; otherwise the key
		' passes through untouched.
		If MENU_code < 3 Or MENU_code = 37 Or MENU_code = 38 Or MENU_code = 52 Then
		Else
			If mouse_move_lock_sw = 0 Then GoTo KEY_END
		End If
		
		' Return clears KeyAscii so the key is swallowed, then moves focus like Down but with
		' smaller loops: 0 and 1 wrap to 0, and 2 and 3 wrap to 2.
		If KeyAscii = 13 Then
			KeyAscii = 0
			first_sw = 0
			Dim i As Short
			
			i = Index
			i = i + 1
			If i = 10 Then i = 7
			If MENU_code = 1 Then
				If i = 20 Then i = 14
			Else
				If i = 20 Then i = 10
			End If
			If i = 2 Then i = 0
			' Leaving box 3 wraps to box 2 and converts the relative values in boxes 2 and 3 into
			' absolute ones in boxes 0 and 1. Example: zh(2)=5, ZEN_X=100, KGX=20 gives
			' zh(0)="85.00".
			If i = 4 Then
				i = 2
				
				DATA1 = Val(zh(2).Text)
				zh(0).Text = VB6.Format(DATA1 + ZEN_X - TF_IX(0).KGX, "###0.00")
				
				DATA2 = Val(zh(3).Text)
				zh(1).Text = VB6.Format(DATA2 + ZEN_Y - TF_IX(0).KGY, "###0.00")
			End If
			
			' Menu 37 cycles boxes 4 and 5, and menu 38 cycles boxes 4 to 6.
			If MENU_code = 37 And i = 6 Then i = 4
			If MENU_code = 38 And i = 7 Then i = 4
			
			zh(i).Focus()
			
			
			If MENU_code = 37 Or MENU_code = 38 Then
			Else
				' Menu 40 moves the cross cursor: boxes 0 and 1 are offset by KGX/KGY, and other
				' boxes are relative to ZEN_X/ZEN_Y.
				If MENU_code = 40 Then
					If Index < 2 Then
						DATA1 = Val(zh(0).Text) + TF_IX(0).KGX
						DATA2 = Val(zh(1).Text) + TF_IX(0).KGY
					Else
						DATA1 = ZEN_X + Val(zh(2).Text)
						DATA2 = ZEN_Y + Val(zh(3).Text)
						
					End If
					
					CROSS_CUR_MOVE(Vb6Enum_MODULE.CursorType.Cross, DATA1, DATA2)
					
				End If
			End If
			
		Else
			
			' MODE_F selects the character class that MOJI_CHECK accepts. Boxes 0 to 3 use 2 and
			' boxes 4 to 6 use 1, except box 5 in menu 38. Boxes above 13 are not filtered.
			If Index < 4 Then
				MODE_F = 2
			Else
				MODE_F = 1
			End If
			If MENU_code = 38 And Index = 5 Then MODE_F = 2
			
			If Index >= 7 Then
				Select Case Index
					Case 7
						MODE_F = 0
					Case 8, 9
						MODE_F = 1
					Case 10
						MODE_F = 3
					Case 11, 13
						MODE_F = 0
					Case 12
						MODE_F = 1
					Case Else
						GoTo KEY_END
				End Select
			End If
			
			
			MOJI_CHECK(KeyAscii, MODE_F)
			' MOJI_CHECK makes MODE_F negative to reject the key; the first accepted key takes the
			' snapshot.
			If MODE_F < 0 Then
				KeyAscii = 0
			Else
				If first_sw = 0 Then
					back_text = zh(Index).Text
					first_sw = 1
				End If
			End If
			
		End If
		
KEY_END: 
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Any failed check jumps to NEXT_CHECK, which restores the snapshot and beeps. Limits: box 11
	''' at most 32, box 12 at most 1500, box 13 at most 10.
	''' </summary>
	Private Sub ZH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zh.Leave
		Dim TEMP As Single
		Dim TEMP2 As String
		Dim TEMP3 As Integer
		Dim ret As Integer

		Dim BASE_LEN As Single
		Dim LEN1 As Single
		Dim LEN2 As Single

		Dim Index As Short = zh.GetIndex(eventSender)
		
		On Error GoTo ERR_Renamed
		
		If Index > 9 Then
			
			Select Case Index
				Case 11
					If Val(zh(Index).Text) > 32# Then GoTo NEXT_CHECK
				Case 12
					If Val(zh(Index).Text) > 1500# Then GoTo NEXT_CHECK
				Case 13
					If Val(zh(Index).Text) > 10# Then GoTo NEXT_CHECK
			End Select
		End If
		
		If MENU_code = 32 Or MENU_code = 40 Then
			TEMP = Math.Abs(Val(zh(Index).Text))
			If TEMP > 1500 Then GoTo NEXT_CHECK
			
			If SEL_ORG_SW = 1 Then
				Call MSG_DISP(151)
			End If
			
			Focus_Ind = Index
		Else
			
			' Example for menu 37: L_LEN 100 with boxes 4 and 5 at 60 and 50 gives 110, which is
			' rejected. In menu 38, box 4 must be below L_LEN, box 5 nonzero, and box 6 no larger
			' than |box 5|.
			If MENU_code = 37 And Index > 3 Then
				BASE_LEN = Val(L_LEN.Text)
				LEN1 = Val(zh(4).Text)
				LEN2 = Val(zh(5).Text)
				If LEN2 + LEN1 > BASE_LEN Then GoTo NEXT_CHECK
			ElseIf MENU_code = 38 Then 
				BASE_LEN = Val(L_LEN.Text)
				LEN1 = Val(zh(4).Text)
				LEN2 = Math.Abs(Val(zh(5).Text))
				Dim DSN_SW As Single
				DSN_SW = Val(zh(6).Text)
				Select Case Index
					Case 6
						If LEN2 < DSN_SW Then GoTo NEXT_CHECK
					Case 4
						If LEN1 >= BASE_LEN Then GoTo NEXT_CHECK
					Case 5
						If LEN2 = 0 Then GoTo NEXT_CHECK

				End Select
				
			End If
			
			' A name in box 10 that matches an existing .PID file in F_PASS, or a subfolder
			' holding a same-named .PID, only raises a message; the value is still kept and
			' reformatted. The comparison is case-sensitive against the upper-cased input.
			If Index = 10 And zh(10).ReadOnly = False Then
				
				
				For Each s As String In My.Computer.FileSystem.GetFiles(F_PASS, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.PID")
					
					Dim fileinfo As String = s
					Dim FInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fileinfo)
					TEMP2 = FInfo.Name
					' Removes the extension text, e.g. "ABC.PID": IndexOf(".PID") is 3 and 4
					' characters are removed, leaving "ABC".
					TEMP3 = TEMP2.IndexOf(FInfo.Extension)
					ret = FInfo.Extension.Length
					TEMP2 = TEMP2.Remove(TEMP3, ret) 
					If TEMP2 = UCase(Trim(zh(10).Text)) Then
						ret = MsgBox(UpgradeUtility.ResourcesGetString(4718) & TEMP2 & UpgradeUtility.ResourcesGetString(1247) & F_PASS & UpgradeUtility.ResourcesGetString(220) & TEMP2 & UpgradeUtility.ResourcesGetString(1249), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(4184))
						GoTo ERR_NEXT
					End If
				Next s 
				For Each s As String In My.Computer.FileSystem.GetDirectories(F_PASS, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*")
					Dim DirPath As String = s
					Dim DirName As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(DirPath)
					TEMP2 = DirName.Name
					Dim GenPath As String = DirPath & "\" & TEMP2 & ".PID"
					Dim GenFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(GenPath)
					If GenFile.Exists Then
						If TEMP2 = UCase(Trim(zh(10).Text)) Then
							ret = MsgBox(UpgradeUtility.ResourcesGetString(4718) & TEMP2 & UpgradeUtility.ResourcesGetString(1247) & TEMP2 & UpgradeUtility.ResourcesGetString(220) & TEMP2 & UpgradeUtility.ResourcesGetString(1249), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(4184))
							GoTo ERR_NEXT
						End If
					End If
				Next s 
			End If
ERR_NEXT: 

		End If
		
		' Accepted values are trimmed and prefixed with two spaces; box 10 is also upper-cased.
		If Index = 10 Then
			zh(Index).Text = "  " & UCase(Trim(zh(Index).Text))
		Else
			zh(Index).Text = "  " & Trim(zh(Index).Text)
		End If
		Return
		
NEXT_CHECK: 
		zh(Index).Text = back_text
		Call Beep()
		Exit Sub
		
ERR_Renamed: 
		' Error 53 (file not found) resumes at the next statement; any other error leaves the sub
		' without reformatting the text.
		If Err.Number = 53 Then
			TEMP3 = 0
			Resume Next
		End If
		
	End Sub
	
	Private Sub ONE_P_InitString()
		' Each caption is loaded on its own, so a failing resource lookup does not stop the rest.
		On Error Resume Next
		Check1.Text = UpgradeUtility.ResourcesGetString(5348)
		STAC.Text = UpgradeUtility.ResourcesGetString(2000)
		LBL(17).Text = UpgradeUtility.ResourcesGetString(5667)
		LBL(16).Text = UpgradeUtility.ResourcesGetString(2323)
		LBL(15).Text = UpgradeUtility.ResourcesGetString(2324)
		TORI.Text = UpgradeUtility.ResourcesGetString(3010)
		GET0(1).Text = UpgradeUtility.ResourcesGetString(6249)
		GET0(0).Text = UpgradeUtility.ResourcesGetString(6250)
		CMD_GET(1).Text = UpgradeUtility.ResourcesGetString(1828)
		CMD_OK(1).Text = UpgradeUtility.ResourcesGetString(1828)
		BUHIN_GET.Text = UpgradeUtility.ResourcesGetString(3019)
		LBL(14).Text = UpgradeUtility.ResourcesGetString(5896)
		LBL(13).Text = UpgradeUtility.ResourcesGetString(1911)
		LBL(12).Text = UpgradeUtility.ResourcesGetString(1909)
		LBL(11).Text = UpgradeUtility.ResourcesGetString(2331)
		LBL(10).Text = UpgradeUtility.ResourcesGetString(5889)
		LBL(9).Text = UpgradeUtility.ResourcesGetString(5886)
		LBL(8).Text = UpgradeUtility.ResourcesGetString(4211)
		LBL(7).Text = UpgradeUtility.ResourcesGetString(7004)
		LBL(5).Text = UpgradeUtility.ResourcesGetString(4192)
		LBL(4).Text = UpgradeUtility.ResourcesGetString(5165)
		LBL(3).Text = UpgradeUtility.ResourcesGetString(4173)
		Z_TYP.Text = UpgradeUtility.ResourcesGetString(721)
		DCD.Text = UpgradeUtility.ResourcesGetString(490)
		SOU.Text = UpgradeUtility.ResourcesGetString(488)
		MSG111.Text = UpgradeUtility.ResourcesGetString(4524)
		Label2.Text = UpgradeUtility.ResourcesGetString(3781)
		LB(2).Text = UpgradeUtility.ResourcesGetString(5607)
		LB(0).Text = UpgradeUtility.ResourcesGetString(5605)
		LB(1).Text = UpgradeUtility.ResourcesGetString(5408)
		F_DC.Text = UpgradeUtility.ResourcesGetString(490)
		LBL(1).Text = UpgradeUtility.ResourcesGetString(5345)
		LBL(0).Text = UpgradeUtility.ResourcesGetString(5579)
		inf_msg.Text = UpgradeUtility.ResourcesGetString(1019)
		CAN_CMD.Text = UpgradeUtility.ResourcesGetString(5478)
		CMD_GO.Text = UpgradeUtility.ResourcesGetString(4361)
	End Sub
	
	Public Sub SetF_DC()
		
		
	End Sub
End Class
