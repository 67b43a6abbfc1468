' Handles the text boxes and shape pictures of the D-code table form. Text1 takes a D-code on
' Enter and checks it against DC_TBL. When wx(12) is not 28, the code goes to the main window's
' DC_SET button, its keijo image and the HOLE_OTHR mini window, and the form closes. Otherwise the
' entry is looked up in tbl and shown through Disp_Dcode. Txt2 and Txt3 are inline editors for the
' LB4 and Lb2 cells: on Enter they write the cell and call the click handler of the next cell. The
' typ pictures choose a shape type, which is tracked in K_TYP and M_IND. K_TYP_Cnv converts type
' codes in both directions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary
Partial Friend Class AP_TBL
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
#End Region 

	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		' Backspace, Shift and digits fall through without being handled. Because there is no Case
		' Else, every other key also reaches Text1, so Val later reads only the leading digits.
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim wd As Short
		Dim i As Short
		Dim ssflg As Boolean
		Dim MSG As String
		Select Case KeyAscii
			Case 8, 16 ' BackSpace ,SHIFT
				
			Case 48 To 57 ' 0 - 9
				
			Case 13 ' CR=OK
				' Marking Enter as handled keeps it from reaching the text box.
				eventArgs.Handled = True
				' The length check runs before Val, so "00012" is rejected even though its value
				' is 12.
				If Len(Text1.Text) > 4 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(7294), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(7228))
					Exit Sub
				End If
				
				wd = Val(Text1.Text)
				' The value must lie in 10–9999. For example, "5" passes the length check but
				' fails here.
				If (wd < 10) Or (wd > 9999) Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(7294), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(7228))
					Exit Sub
				End If
				
				ssflg = False
				' Linear search over DC_TBL from 1. On a match, i is left at the matching index,
				' and every later DC_TBL(i) read depends on that.
				For i = 1 To FilePackage.BoadFileModule.DC_TBL_MAX
					If FilePackage.BoadFileModule.DC_TBL(i).cd = wd Then
						ssflg = True
						Exit For
					End If
				Next 
				If ssflg = False Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(7295), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(7228))
					Exit Sub
				End If
				
				
				' When wx(12) is not 28, the code is applied to the main window and the form
				' closes. When it is 28, the else branch only shows the code in this form.
				If (DD_Data_MODULE.wx(12) <> 28) Then
					cad_main有償版.MIRACLE_1.DC_SET.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
					
					' D_code is stored before DCODE_HABA_SET runs below.
					FilePackage.FileLyoutModule.D_code = wd
					MSG = "ST={0}:D{1} R={2}"
					' Shows the stack code, the entered D-code and the first R value formatted by
					' GDS.
					cad_main有償版.MIRACLE_1.DC_SET.Text = String.Format(MSG, FilePackage.FileLyoutModule.stack_cd, wd, Common.StringUtility.GDS(FilePackage.BoadFileModule.DC_TBL(i).R(0)))
					
					'Desh Dcode SAMPLE Set
					wd = CShort(FilePackage.BoadFileModule.DC_TBL(i).typ Mod 16)
					' typ Mod 16 drops the 16/32 series bits, so 19 and 35 both give 3. For types
					' 3 and 4, the image index moves up by 10 when R(0) > R(1). For example, typ
					' 20 with R(0)=2 and R(1)=1 gives image 14. wd is reused here, and D_code
					' already holds the code.
					If (wd = 3) Or (wd = 4) Then
						If FilePackage.BoadFileModule.DC_TBL(i).R(0) > FilePackage.BoadFileModule.DC_TBL(i).R(1) Then
							wd = wd + 10
						End If
					End If
					cad_main有償版.MIRACLE_1.keijo.Image = typ.Item(wd).Image
					
					DCODE_HABA_SET()
					
					'2004.07.29 MC COPY START
					
					If DD_Data_MODULE.mini_win_ON(12) = DD_Data_MODULE.ShowStatus.Show Then
						' While mini window 12 is shown, slot 5 of wx/wy gets the code and its
						' first R value, and the HOLE_OTHR labels are refreshed from them.
						DD_Data_MODULE.wx(5) = FilePackage.FileLyoutModule.D_code
						DD_Data_MODULE.wy(5) = FilePackage.BoadFileModule.DC_TBL(i).R(0)
						cad_main有償版.HOLE_OTHR.HABA.Text = Common.UpgradeUtility.ResourcesGetString(4592) & CStr(DD_Data_MODULE.wy(5)) & "mm"
						cad_main有償版.HOLE_OTHR.DCODE.Text = "D " & CStr(FilePackage.FileLyoutModule.D_code)
					End If
					'2004.07.29 MC COPY END
					
					If BK_CD_IND >= 0 Then '2004.03.02 追加
						' Unchecks the row that was selected in the list before the form closes.
						D_COD(BK_CD_IND).Checked = False
					End If '2004.03.02 追加
					If (DD_Data_MODULE.wx(12) = 30) Then
						cad_main有償版.MIRACLE_1.DC_SET.FlatStyle = System.Windows.Forms.FlatStyle.Standard ' 2004.2.9 追加
					End If
					' BK_CD_IND is reset to -1 before Close, so no row stays marked as selected.
					Me.Visible = False
					BK_CD_IND = -1
					Me.Close()
					
				Else 'If wx(12) <> FLAT_BAND Then
					'面積スタンバンド時
					For i = 1 To TBL_MAX ' 104/08/04
						' Here wd is still the entered code. If no tbl entry matches, the loop
						' ends with i = TBL_MAX + 1, and that value is passed to Disp_Dcode.
						If wd = tbl(i).cd Then
							Exit For
						End If
					Next 
					Disp_Dcode(i)
				End If '2004.02.26 If wx(12) <> FLAT_BAND Then
				
		End Select
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' The timer is one-shot: it turns itself off before doing anything.
		Timer1.Enabled = False
		' Focus moves only when the form is wider than 270 and a row is selected. A row whose
		' D_COD text ends in "*", or a hidden KYIN(1), sends focus to KYIN(0).
		If Me.Width > 270 And BK_CD_IND >= 0 Then
			If VB.Right(D_COD(BK_CD_IND).Text, 1) <> "*" And KYIN(1).Visible = True Then
				KYIN(1).Focus()
			Else
				KYIN(0).Focus()
			End If
		End If
	End Sub
	
	Private Sub Txt2_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.MouseClick
		' Tag is 1 only when Enter saw the left button down. Selecting again here undoes the caret
		' placement caused by that click. Resetting Tag lets later clicks place the caret
		' normally.
		If Txt2.Tag = 1 Then
			Txt2.SelectionStart = 0
			Txt2.SelectionLength = Len(Txt2.Text)
		End If
		Txt2.Tag = 0
	End Sub
	
	Private Sub Txt2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.Enter
		Txt2.SelectionStart = 0
		Txt2.SelectionLength = Len(Txt2.Text)
		
		' MouseButtons is read late-bound through the sender and gives the mouse button state at
		' the time focus arrives.
		If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
			Txt2.Tag = 1
		Else
			Txt2.Tag = 0
		End If
	End Sub
	
	Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim wd As Integer
		Dim flg As Short
		Select Case KeyAscii
			Case 8, 16 ' BackSpace ,SHIFT
				
			Case 48 To 57 ' 0 - 9
				' Digits are refused once the box holds two or more characters and nothing is
				' selected. This caps typed input at two digits unless a selection is being
				' replaced.
				If Len(Txt2.Text) > 1 And Txt2.SelectionLength = 0 Then
					eventArgs.Handled = True
				End If
				
			Case 13 ' CR=OK
				eventArgs.Handled = True
				wd = Val(Txt2.Text)
				' Accepted range is 1–20. On failure, the editor stays open with its text.
				If (wd < 1) Or (wd > 20) Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(7850), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				Else
					LB4(SV_LB4).Text = Trim(Txt2.Text)
					Txt2.Visible = False
					' Moves to the next LB4 cell, wrapping after index 4. For example, SV_LB4 = 4
					' goes to cell 0.
					flg = SV_LB4 + 1
					If flg > 4 Then flg = 0
					LB4_Click(LB4(flg), New System.EventArgs())
				End If
			' Any other key is swallowed, so only digits reach Txt2.
			Case Else
				eventArgs.Handled = True
				
		End Select
	End Sub
	
	Private Sub Txt3_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt3.MouseClick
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
	
	Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim flg As Short
		' There is no digit case and no Case Else, so Txt3 accepts free text.
		Select Case KeyAscii
			Case 8, 16 ' BackSpace ,SHIFT
				
			Case 13 ' CR=OK
				eventArgs.Handled = True
				Lb2(SV_LB2).Text = Trim(Txt3.Text)
				'皮膜処理の処理
				flg = SV_LB2 + 1
				' Lb2 cells wrap after index 6. DoEvents lets pending window messages run before
				' the next cell's click handler opens it.
				If flg > 6 Then flg = 0
				System.Windows.Forms.Application.DoEvents()
				Lb2_Click(Lb2(flg), New System.EventArgs())
				
		End Select
	End Sub
	
	Private Sub typ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _typ_9.MouseDown, _typ_10.MouseDown, _typ_7.MouseDown, _typ_6.MouseDown, _typ_5.MouseDown, _typ_4.MouseDown, _typ_3.MouseDown, _typ_2.MouseDown, _typ_1.MouseDown, _typ_0.MouseDown, _typ_8.MouseDown
		' Dividing by &H100000 maps the button flags: Left gives 1, Right gives 2, and none gives
		' 0.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Index As Short = typ.GetIndex(eventSender)
		
		'前の選択スイッチに戻す
		If K_TYP >= 0 And K_TYP <> Index Then
			typ(K_TYP).Visible = True
			Htyp(K_TYP).Visible = False '↑('100/12/26 追加
		End If
		
		'型のハイライト処理解除
		If M_IND >= 0 Then
			typ(M_IND).BorderStyle = System.Windows.Forms.BorderStyle.None
			M_IND = -1
		End If
		' The chosen type shows its Htyp picture in place of its normal one, and K_TYP records the
		' index for the next change.
		typ(Index).Visible = False
		Htyp(Index).Visible = True '↑('100/12/26 追加
		K_TYP = Index
		LB_SET()
		' P1 is shown and cleared only for indexes 1–8 other than 7.
		If Index > 0 And Index < 9 And Index <> 7 Then
			P1Graphics.Cls()
			P1.Visible = True
		Else
			P1.Visible = False
		End If
		'2004.12.13 追加
		If VB.Right(KYIN(0).Text, 1) = "-" Then
			KYIN(0).Focus()
		Else
			KYIN(1).Focus()
		End If
	End Sub
	
	Private Sub typ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _typ_9.MouseMove, _typ_10.MouseMove, _typ_7.MouseMove, _typ_6.MouseMove, _typ_5.MouseMove, _typ_4.MouseMove, _typ_3.MouseMove, _typ_2.MouseMove, _typ_1.MouseMove, _typ_0.MouseMove, _typ_8.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Index As Short = typ.GetIndex(eventSender)
		Dim i As Short
		If Button = 0 Then MSG_DISP(69)
		
		'ボタンが押されていない場合のみ

		If Button = 0 And K_TYP = -1 Then
			MSG_DISP(61) '"型の選択を行って 下さい。","Please choose the type", "형을 선택하네요."
			'型のハイライト処理
			For i = 0 To 10
				typ(i).BorderStyle = System.Windows.Forms.BorderStyle.None
			Next 
			If typ(Index).BorderStyle = System.Windows.Forms.BorderStyle.None Then
				typ(Index).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
				M_IND = Index
			End If
		End If
		
	End Sub
	
	Private Sub vs1_Change(ByVal newScrollValue As Integer)
		Dim i, j As Short
		' A scroll resets DISP_MAX and drops any row selection before the rows are redrawn.
		DISP_MAX = - 1
		If BK_CD_IND >= 0 Then
			D_COD(BK_CD_IND).Checked = False
			BK_CD_IND = - 1
		End If
		TOP_DISP = newScrollValue
		' The nine visible rows show entries TOP_DISP+1 to TOP_DISP+9. For example, TOP_DISP = 5
		' shows 6–14. Rows past TBL_MAX show "D****" and hide their shape and size controls.
		For i = 1 To 9
			j = TOP_DISP + i
			If j <= TBL_MAX Then
				TBL_DISP((i - 1), j, 1)
			Else
				D_COD(i - 1).Text = "D****"
				keijo.Item(i - 1).Visible = False
				SIZ.Item(i - 1).Visible = False
			End If
		Next i
	End Sub
	
	
	Private Sub AP_TBL_InitString()
		' Any caption whose assignment fails is skipped, and the remaining captions are still set.
		On Error Resume Next
		Me.Text = Common.UpgradeUtility.ResourcesGetString(1516)
		CMD_UN_DCD.Text = Common.UpgradeUtility.ResourcesGetString(4973)
		ToolTip1.SetToolTip(CMD_UN_DCD, Common.UpgradeUtility.ResourcesGetString(4973))
		
		TOROKU.Text = Common.UpgradeUtility.ResourcesGetString(6031)
		DC_CAN.Text = Common.UpgradeUtility.ResourcesGetString(6032)
		ToolTip1.SetToolTip(DC_CAN, Common.UpgradeUtility.ResourcesGetString(6032))
		
		LB(1).Text = Common.UpgradeUtility.ResourcesGetString(5299)
		Label9.Text = Common.UpgradeUtility.ResourcesGetString(1925)
		Label8.Text = Common.UpgradeUtility.ResourcesGetString(4624)
		Label7.Text = Common.UpgradeUtility.ResourcesGetString(6755)
		FM_cmd(1).Text = Common.UpgradeUtility.ResourcesGetString(6511)
		FM_cmd(0).Text = Common.UpgradeUtility.ResourcesGetString(5884)
		FM_cmd(2).Text = Common.UpgradeUtility.ResourcesGetString(3051)
		FM_cmd(3).Text = Common.UpgradeUtility.ResourcesGetString(2020)
		FM_cmd(4).Text = Common.UpgradeUtility.ResourcesGetString(5920) 'N_fullcur
		FM_cmd(5).Text = Common.UpgradeUtility.ResourcesGetString(2819) 'N_fcurcolor
		
		Label3.Text = Common.UpgradeUtility.ResourcesGetString(1925)
		Label2.Text = Common.UpgradeUtility.ResourcesGetString(4625)
		Label1.Text = Common.UpgradeUtility.ResourcesGetString(6755)
		Label4.Text = Common.UpgradeUtility.ResourcesGetString(6755)
		
		F1.Text = Common.UpgradeUtility.ResourcesGetString(7855)
		F2.Text = Common.UpgradeUtility.ResourcesGetString(7842)
		
		' Reads FM_cmd(4).Text, so it must run after that caption is set above.
		ToolTip1.SetToolTip(FM_cmd(4), FM_cmd(4).Text & Common.UpgradeUtility.ResourcesGetString(7843))
		Cmd_ASCII(0).Text = Common.UpgradeUtility.ResourcesGetString(4363)
		Cmd_ASCII(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
		
		F21.Text = Common.UpgradeUtility.ResourcesGetString(7844)
		F22.Text = Common.UpgradeUtility.ResourcesGetString(3777)
		F23.Text = Common.UpgradeUtility.ResourcesGetString(3220)
		Opt3(0).Text = Common.UpgradeUtility.ResourcesGetString(5919)
		Opt3(1).Text = Common.UpgradeUtility.ResourcesGetString(5917)
		ToolTip1.SetToolTip(Opt3(1), Common.UpgradeUtility.ResourcesGetString(5917))
		LB3.Item(0).Text = Common.UpgradeUtility.ResourcesGetString(6755)
		LB3.Item(1).Text = Common.UpgradeUtility.ResourcesGetString(4625)
		LB3.Item(2).Text = Common.UpgradeUtility.ResourcesGetString(5036)
		LB3.Item(3).Text = Common.UpgradeUtility.ResourcesGetString(7845)
		LB3.Item(4).Text = Common.UpgradeUtility.ResourcesGetString(7846)
		LB3.Item(5).Text = Common.UpgradeUtility.ResourcesGetString(7847)
		LB3.Item(6).Text = Common.UpgradeUtility.ResourcesGetString(7848)
		LB3.Item(7).Text = Common.UpgradeUtility.ResourcesGetString(7849)
		LB3.Item(8).Text = Common.UpgradeUtility.ResourcesGetString(8478)
		
		Label6.Item(0).Text = Common.UpgradeUtility.ResourcesGetString(2335) & ":"
		Label6.Item(1).Text = Common.UpgradeUtility.ResourcesGetString(3220) '"Vカット角度:"
		F24.Text = Common.UpgradeUtility.ResourcesGetString(8573)
		Opt4(0).Text = Common.UpgradeUtility.ResourcesGetString(8574)
		Opt4(1).Text = Common.UpgradeUtility.ResourcesGetString(8575)
	End Sub
	
	Private Sub vs1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS1.Scroll
		' Passes the scroll bar's new value to vs1_Change.
		vs1_Change(eventArgs.NewValue)
	End Sub
	
	Private Sub P1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles P1.Paint
		' P1 is redrawn through P1_DRAW on every paint.
		P1_DRAW(e.Graphics)
	End Sub
	
	'2004.07.13 End 1602.patch 一覧表以外でもマウスオーバーヘルプ表示
	Private Sub TOROKU_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TOROKU.MouseMove
        ' Shows help message 999 while the pointer is over TOROKU.
        MSG_DISP(999)
    End Sub
#Region "Dコード設定処理サブ関数"
    '-------------------------------------------------------------------------------
    '   Dコード設定処理サブ関数
    '
    '   引数    typ : 			カットプロ型式  (0<=typ<=8)
    '			   flg :			０：カットプロ⇒規格型式
    '							１：規格型式⇒カットプロ
    '
    '   戻り値   なし
    '
    '-------------------------------------------------------------------------------
    Sub K_TYP_Cnv(ByRef typ As Integer, ByVal flg As Integer)
        Dim wk1, wk2 As Single

        '----- < カットプロ⇒帳票用型式変換 > -----
        If (flg = 0) Then
            ' With flg 0, both 16+n and 32+n map to n for n = 0, 1, 3, 4 and 8, and 15 maps to 7.
            ' Any other value is left unchanged.
            Select Case (typ)
                Case 16, 32
                    typ = 0
                Case 17, 33
                    typ = 1
                Case 19, 35
                    typ = 3
                Case 20, 36
                    typ = 4
                Case 24, 40
                    typ = 8
                Case 15 ''2005.08.05製品名変更 追加開始
                    typ = 7
            End Select
            '----- < 帳票用型式⇒カットプロ > -----
        Else
            ' With any nonzero flg, type n (or 16+n) becomes 32+n when both size fields are
            ' positive, and 16+n when only the first is. When the first field is not positive, typ
            ' stays as passed. For example, typ 3 with KYIN(3) = "1.5" and KYIN(4) = "0" gives 19.
            Select Case (typ)
                Case 0, 16
                    ' Type 0 reads KYIN(2) and KYIN(3). Types 1, 3 and 4 read KYIN(3) and KYIN(4).
                    ' Type 8 reads KYIN(4) and KYIN(5).
                    wk1 = Val(KYIN(2).Text)
                    wk2 = Val(KYIN(3).Text)
                    If wk1 > 0 Then
                        If wk2 > 0 Then
                            typ = 32
                        Else
                            typ = 16
                        End If
                    End If
                Case 1, 17
                    wk1 = Val(KYIN(3).Text)
                    wk2 = Val(KYIN(4).Text)
                    If (wk1 > 0) Then
                        If wk2 > 0 Then
                            typ = 33
                        Else
                            typ = 17
                        End If
                    End If
                Case 3, 19
                    wk1 = Val(KYIN(3).Text)
                    wk2 = Val(KYIN(4).Text)
                    If (wk1 > 0) Then
                        If (wk2 > 0) Then
                            typ = 35
                        Else
                            typ = 19
                        End If
                    End If
                Case 4, 20
                    wk1 = Val(KYIN(3).Text)
                    wk2 = Val(KYIN(4).Text)
                    If wk1 > 0 Then
                        If wk2 > 0 Then
                            typ = 36
                        Else
                            typ = 20
                        End If
                    End If
                Case 7
                    ' 7 always maps to 15, the reverse of the 15-to-7 case above.
                    typ = 15 ''2005.08.05製品名変更 追加開始
                Case 8, 24
                    wk1 = Val(KYIN(4).Text)
                    wk2 = Val(KYIN(5).Text)
                    If wk1 > 0 Then
                        If wk2 > 0 Then
                            typ = 40
                        Else
                            typ = 24
                        End If
                    End If
            End Select
        End If

    End Sub
#End Region
End Class
