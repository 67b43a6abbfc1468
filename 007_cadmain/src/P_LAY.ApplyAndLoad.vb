' Runs a physical-layer assignment dialog. On load it snapshots the layer table, the conversion
' list and the PLR/PLR0 arrays into the B-prefixed backups, fills the layer-count combo and resets
' the dialog's shared switches. The first command button validates the edited conversion list,
' copies each entry's F_COL onto the board's physical layers, sets RND_SW to 2 when the layer
' structure differs from the snapshot, redraws, saves the layout for one user mode and closes. The
' second button writes the snapshots back. Load must run first, because both buttons compare
' against or restore from its snapshots.
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.EnCodeModule
Imports LicenseKey
Partial Friend Class P_LAY
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Filled by PLR_and_PLR0_SET on load and again on apply; the apply step reads only pl(layer,
	''' 0), and a value of 0 there flags that layer's type-1 records.
	''' </summary>
	Dim pl(,) As Short
	
	Private Sub FM_cmd_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _FM_cmd_0.Click, _FM_cmd_1.Click
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Fm_cmd)
		Dim CNV_DTS, LINE_NO As Integer
		Dim P_E_MIN As Short
		Dim msg_out As String
		Dim msg_zok As String
		
        Dim PHYSICAL_NO, PCNV_NO As Short
        Dim J_F(255), j As Short
        Dim msg As String
		Dim HEN_OKI As Boolean
		Dim PL_WK As P_TBL_MODULE.P_TBL
		On Error GoTo Err_P_SOU
		' If the helper cannot find the sender in the control array, the index is derived from
		' which button raised the event.
		If Index < 0 Then
			If eventSender.Equals(_FM_cmd_0) Then
				Index = 0
			Else
				Index = 1
			End If
		End If
		
		SNAME(0).Visible = False
		
		Select Case Index
			Case 0
				Dim H_flag As Boolean
				H_flag = MODELNO = 6 Or MODELNO = 8 Or MODELNO = 12
				' For these models with a count of 5, any conversion entry that targets physical
				' layer 2 or 3 must have L_ZOK between 61 and 120; 60 is rejected, 61 and 120
				' pass. Every offender's layer name is gathered before the single message.
				If H_flag And PL_TBL(0).PNo = 5 Then
					msg_out = ""
					For PCNV_NO = 1 To Pcnv(0).PNo
						If (Pcnv(PCNV_NO).PNo = 2 Or Pcnv(PCNV_NO).PNo = 3) Then
							If Pcnv(PCNV_NO).L_ZOK < 61 Or Pcnv(PCNV_NO).L_ZOK > 120 Then msg_out = msg_out & DataSet.Instance().Atr.GetLayerNameFromZNo(Pcnv(PCNV_NO).L_ZOK) & " "
						End If
					Next PCNV_NO
					If msg_out <> "" Then
						msg = ResourcesGetString(3348) & vbCrLf & "（ " & msg_out & "）"
						MsgBox(msg, MsgBoxStyle.OkOnly, ResourcesGetString(4527))
						Exit Sub
					End If
				End If

				msg_out = ""
				msg_zok = ""
				' Every pair of entries is compared once. Two entries with LNO 3 give " 3" after
				' trimming, because Str adds a leading space; three such entries list the number
				' three times.
				For PCNV_NO = 1 To Pcnv(0).PNo - 1
					For PHYSICAL_NO = PCNV_NO + 1 To Pcnv(0).PNo
						If Pcnv(PCNV_NO).LNO = Pcnv(PHYSICAL_NO).LNO Then
							msg_out = msg_out & Str(Pcnv(PCNV_NO).LNO) & ","
						End If
						If Pcnv(PCNV_NO).L_ZOK = Pcnv(PHYSICAL_NO).L_ZOK Then
							msg_zok = msg_zok & Str(Pcnv(PCNV_NO).LNO) & ","
						End If
					Next PHYSICAL_NO
				Next PCNV_NO
				If msg_out <> "" Or msg_zok <> "" Then
					msg = ""
					If msg_out <> "" Then msg_out = Microsoft.VisualBasic.Left(msg_out, Len(msg_out) - 1)
					If msg_zok <> "" Then msg_zok = Microsoft.VisualBasic.Left(msg_zok, Len(msg_zok) - 1)
					If msg_out <> "" Then msg = msg_out & ResourcesGetString(4497)
					If msg_zok <> "" Then msg = msg & vbCrLf & msg_zok & ResourcesGetString(4496)
					MsgBox(msg, MsgBoxStyle.OkOnly, ResourcesGetString(6493))
					Exit Sub
				End If
				
				RND_SW = 0
				' Each physical layer takes R_COL from the first entry mapped to it. Layer 1 and
				' the last two layers also take L_COL: with 4 layers, layers 1, 3 and 4 get both
				' and layer 2 only R_COL.
				For PHYSICAL_NO = 1 To PL_TBL(0).PNo
					For PCNV_NO = 1 To Pcnv(0).PNo
						PL_WK = DataSet.ActiveBoardFile().PLayer.GetAt(PHYSICAL_NO)
						If Pcnv(PCNV_NO).PNo = PHYSICAL_NO Then
							PL_WK.R_COL = Pcnv(PCNV_NO).F_COL
							If PHYSICAL_NO = 1 Or PHYSICAL_NO >= PL_TBL(0).PNo - 1 Then
								PL_WK.L_COL = Pcnv(PCNV_NO).F_COL
							End If
							DataSet.ActiveBoardFile().PLayer.SetAt(PHYSICAL_NO, PL_WK)
							Exit For
						End If
					Next PCNV_NO
					' The inner loop ran to completion, so this layer has no entry; the outer loop
					' stops with PHYSICAL_NO still pointing at it, which the next check reports.
					If PCNV_NO > Pcnv(0).PNo Then Exit For
				Next PHYSICAL_NO
				
                If PHYSICAL_NO <= PL_TBL(0).PNo Then
                    msg = ResourcesGetString(5134) & PL_TBL(PHYSICAL_NO).PNo & ResourcesGetString(1435)
                    MSGBOXF(msg, 0, ResourcesGetString(5959))
                    Exit Sub
                End If
                'reset rnd _sw for layer sw 1994.11.18
                If PL_TBL(0).PNo <> BPL_TBL(0).PNo Then RND_SW = 2
				' Recomputes PLR/PLR0 and pl from the updated layers. Any difference from the
				' load-time copies in entries 1 to 64 sets RND_SW to 2, and the GoTo skips the
				' remaining comparisons.
				Call DataSet.ActiveBoardFile().PLR_and_PLR0_SET(pl)
				If RND_SW = 0 Then
					For PHYSICAL_NO = 1 To 64
						If PLR(PHYSICAL_NO) <> BPLR(PHYSICAL_NO) Then
							RND_SW = 2
							GoTo Jp1
						End If
					Next PHYSICAL_NO
					For PHYSICAL_NO = 1 To 64
						If PLR0(PHYSICAL_NO) <> BPLR0(PHYSICAL_NO) Then
							RND_SW = 2
							GoTo Jp1
						End If
					Next PHYSICAL_NO
				End If
Jp1: 
				msg = ""
				' Lists every number from 1 to 255 whose TF_IX entry is flagged and has a
				' non-empty range but which no conversion entry uses as LNO. P_E_MIN stays 0 when
				' nothing is listed, so only a result of 7 from the prompt stops the apply.
				For PCNV_NO = 1 To 255
					If TF_IX(PCNV_NO).flg = 1 And TF_IX(PCNV_NO).SP <> TF_IX(PCNV_NO).EP Then
						For PHYSICAL_NO = 1 To Pcnv(0).PNo
							If Pcnv(PHYSICAL_NO).LNO = PCNV_NO Then GoTo OK_EXIT
						Next PHYSICAL_NO
						msg = msg & CStr(PCNV_NO) & " "
OK_EXIT: 
					End If
				Next PCNV_NO
				If msg <> "" Then
					msg_out = ResourcesGetString(5172) & msg & ResourcesGetString(1253)
					P_E_MIN = MSGBOXF(msg_out, 4, ResourcesGetString(5941))
					
				End If
				If P_E_MIN = 7 Then Exit Sub
				
				For PCNV_NO = 1 To 255
					J_F(PCNV_NO) = 0
				Next PCNV_NO
				HEN_OKI = False
				' Walks the records in the TF_IX(&H111) range. A record with IID &H9 moves the
				' walk to the index held in R(0) instead of advancing by one.
				LINE_NO = CInt(TF_IX(&H111).SP)
				CNV_DTS = CInt(TF_IX(&H111).EP)
				Do While LINE_NO < CNV_DTS
					If TF_DT(LINE_NO).IID = &H9s Then
						LINE_NO = CInt(TF_DT(LINE_NO).R(0))
					Else
                        If TF_DT(LINE_NO).typ = &H1s Then
                            If pl(TF_DT(LINE_NO).L, 0) = 0 Then
                                HEN_OKI = True
                                J_F(TF_DT(LINE_NO).L) = 1
                            End If
                        End If
                        LINE_NO = LINE_NO + 1
                    End If
				Loop
				' Layers flagged in J_F are listed in ascending order. Result 7 cancels; otherwise
				' the apply goes on with RND_SW forced to 2.
				If HEN_OKI Then
					msg = ""
					For PCNV_NO = 1 To 255
						If J_F(PCNV_NO) = 1 Then
							msg = msg & CStr(PCNV_NO) & " "
						End If
					Next PCNV_NO
					msg_out = ResourcesGetString(5940) & msg & ResourcesGetString(1252)
					P_E_MIN = MSGBOXF(msg_out, 4, ResourcesGetString(5530))
				End If
				If HEN_OKI Then
					If P_E_MIN = 7 Then Exit Sub
					RND_SW = 2
				End If
				BUHIN_LAY_SET()
				PickAll()
				MapAll()
				Application.DoEvents()
				
				' REDRAW_LOCK_SW is held at 1 only for the duration of this redraw.
				REDRAW_LOCK_SW = 1
				REDRAW_WIN()
				REDRAW_LOCK_SW = 0
				REDRAW_SW = 0
                Application.DoEvents()
				'******************レイアウト定義ファイルセーブ********************
				Application.DoEvents()
                ' The three tables are saved only when the board file already exists and M_USER_SW
                ' is 1. A j of 2 from CF_TFDT_SET leaves the sub before the undo reset and the
                ' close, so the dialog stays open.
                If FileUtility.GetFileExists(B_FILE_NAME) And M_USER_SW = 1 Then
                    msg = B_FILE_NAME
					DataSet.ActiveBoardFile().PLayer.Save(msg)
					DataSet.ActiveBoardFile().Pcnv.Save(msg)
					DataSet.ActiveBoardFile().Tfix.Save(msg)
					Call SetCrypt(msg, 1)
					Call CF_TFDT_SET(1, j)
					If j = 2 Then
						'3.00A INSERT
                        Exit Sub
					End If
					Call CF_TFDT_PUT(13, 0, 0, 0)
				End If
				'*******************************************************************
				If UNDO_SW = 1 Then
                    DO_POIT = 0
                    DO_MAX_POIT = 0
                    ReDim GR_NO(200)
                    MAXdo = 1
                    ReDim DO_REC(1)
                    ReDim DO_F(1)
                    ReDim DO_T(1)
                    ReDim DO_ACT(1)
				End If
                Me.Close()
			Case 1 '「元に戻る」ボタン
				Dim i As Integer
				' Restores entries 0 to BPL_TBL(0).PNo into the board, then resizes Pcnv to the
				' backup count before copying, so entries added during editing are dropped.
				For i = 0 To BPL_TBL(0).PNo
					DataSet.ActiveBoardFile().PLayer.SetAt(i, BPL_TBL(i))
				Next i
				
                'reset PCNV Data
                DataSet.ActiveBoardFile().Pcnv.ReDimDatas(True, BPCNV(0).PNo)
                For i = 0 To BPCNV(0).PNo
                    Pcnv(i) = BPCNV(i)
                Next i
				For i = 1 To PL_TBL(0).PNo
					' A layer left with R_COL 0 is reported. The form is then reloaded through
					' P_LAY_Load, which takes fresh snapshots from the current state, and
					' recentred vertically instead of closing.
					If PL_TBL(i).R_COL = 0 Then
						msg = ResourcesGetString(5134) & PL_TBL(i).PNo & ResourcesGetString(1435)
                        Call MSGBOXF(msg, 0, ResourcesGetString(5959))
						Call P_LAY_Load(Me, New System.EventArgs())
						Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Height)) / 2)
						Exit Sub
					End If
				Next i
				Me.Close()
			Case Else
				Exit Sub
		End Select
Exit Sub
Err_P_SOU: 
		' Error 32755 leaves the handler; any other error is shown and the apply stops there.
		If Err.Number = 32755 Then
			Exit Sub
		End If
		MsgBox(ResourcesGetString(5133) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
	End Sub
	
	Private Sub P_LAY_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub
	
	Private Sub P_LAY_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		Initialize()
		P_LAY_InitString()
		SetCharset(Me)
        ' The frame size is set in twips. The form width is its border overhead plus the frame
        ' width plus a 120-twip margin, and the form is then centred on the primary screen.
        Me.fraPlay.Width = VB6.TwipsToPixelsX(7524 - 1512)
        Me.fraPlay.Height = VB6.TwipsToPixelsY(3372)
        Me.Width = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(Me.ClientRectangle.Width)) + VB6.PixelsToTwipsX(fraPlay.Width) + (120))

		
        Me.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Me.Height)) / 2)
        Me.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width)) / 2)
		
		' These backups are what the revert button restores and what the apply step compares
		' against to decide RND_SW. They must be taken after PCNV_Sort so that the restored order
		' matches the sorted list.
		Call PCNV_Sort()
		For i = 0 To PL_TBL(0).PNo
            BPL_TBL(i) = PL_TBL(i)
		Next i
		ReDim BPCNV(Pcnv(0).PNo)
		For i = 0 To Pcnv(0).PNo
            BPCNV(i) = Pcnv(i)
		Next i
		Call DataSet.ActiveBoardFile().PLR_and_PLR0_SET(pl)
		For i = 0 To 64
			BPLR(i) = PLR(i)
			BPLR0(i) = PLR0(i)
		Next i
		Call ZOKU_MAP_SET()
		'※１３－０１－２６
		sw_bc = System.Drawing.ColorTranslator.ToOle(PN_L(0).BackColor)
		sw_fc = System.Drawing.ColorTranslator.ToOle(PN_L(0).ForeColor)
		Call P_LAY_DISP(0)
		
		
		'### 10/16 追加 ###
		
		TP_BT(1).Items.Clear()
		P_SOU.Items.Clear()
		TP_BT(1).Items.Add((ResourcesGetString(7921)))
		TP_BT(1).Items.Add((ResourcesGetString(7922)))
		'############################
		
		P_SOU.Items.Add((ResourcesGetString(560)))
		P_SOU.Items.Add((ResourcesGetString(468)))
		'### 10/16 追加 ###
        For i = 4 To 32 Step 2
            If i > LimitLay Then Exit For
            P_SOU.Items.Add(" " & CStr(i) & ResourcesGetString(4464))
        Next i
		'############################
		
		i = PL_TBL(0).PNo - 1
		Select Case i
			Case 2
				If PL_TBL(2).P_ZOK = 3 Then
					P_SOU.Text = ResourcesGetString(560)
				Else
					P_SOU.Text = ResourcesGetString(468)
				End If
			Case Else
				'### 10/16 追加 ###
				P_SOU.Text = " " & CStr(i) & ResourcesGetString(4464)
				'############################
		End Select
		
		UP_PCNV_SW = 0
		W_PNO = 1
		UNDO_SW = 0
		' Marks this window as shown for as long as the form is open; FormClosed sets it back to
		' hidden.
		mini_win_ON(5) = ShowStatus.Show
		
		'0000 通常CADの時は、７，８を非表示
		If M_USER_SW = 1 Then
			PL_UPD.Visible = False
		End If
		
		COL_TP = 0
		If MODELNO = 8 Then
			Me.ParaGet.Enabled = False
			sou(2).Enabled = False
			sou(3).Enabled = False
		End If
		'################################################################
		
		Henkou_Flg = 0
		
		'2014/06/09
		sw_id = 0
		sw_no(sw_id) = 0
		ToolTip1.SetToolTip(lblSwap, ResourcesGetString(7648))
		
		' Comes after the MODELNO 8 block, so PayViewer re-enables sou(2) and sou(3) even for that
		' model.
		If PayViewer Then
			sou(2).Enabled = True
			sou(3).Enabled = True
		End If
	End Sub
	Private Sub P_LAY_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		mini_win_ON(5) = ShowStatus.Hide
	End Sub
	
	Private Sub lblHLCL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblHLCL.Click
		' lblHLCL and lblLCL toggle COL_TP between 0 and 1, and lblHFCL and lblFCL toggle it
		' between 0 and 2. Clicking a label from the other pair switches the mode directly.
		If COL_TP = 1 Then
			COL_TP = 0
		Else
			COL_TP = 1
		End If
		SetColorType()
	End Sub
	
	Private Sub lblHFCL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblHFCL.Click
		If COL_TP = 2 Then
			COL_TP = 0
		Else
			COL_TP = 2
		End If
		SetColorType()
	End Sub
	
	Private Sub lblFCL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblFCL.Click
		If COL_TP = 2 Then
			COL_TP = 0
		Else
			COL_TP = 2
		End If
		SetColorType()
	End Sub
	
	Private Sub lblLCL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblLCL.Click
		If COL_TP = 1 Then
			COL_TP = 0
		Else
			COL_TP = 1
		End If
		SetColorType()
	End Sub
	
	Private Sub NO_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NO.Enter
		Dim Index As Short = NO.GetIndex(eventSender)
		NO(Index).SelectionStart = 0
		NO(Index).SelectionLength = Len(NO(Index).Text)
	End Sub
	
	Private Sub NO_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles NO.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = NO.GetIndex(eventSender)
		Dim LNO_TEX As String
		LNO_TEX = NO(Index).Text
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape 'バックアップ
				' Escape restores the text saved before the first edit and clears first_sw, so the
				' next accepted key saves a new restore point.
				If Len(back_text) > 0 Then
					NO(Index).Text = back_text
					NO(Index).SelectionStart = 0
					NO(Index).SelectionLength = Len(NO(Index).Text)
					first_sw = 0
				End If
			Case System.Windows.Forms.Keys.Right
				If Index = 0 Then NO(1).Focus()
			Case System.Windows.Forms.Keys.Left
				If Index = 1 Then NO(0).Focus()
		End Select
	End Sub

	Private Sub NO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles NO.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = NO.GetIndex(eventSender)
		Dim QQ1 As Short
		Dim qq As Single
		Select Case KeyAscii
			Case 13 '改行
				KeyAscii = 0
				first_sw = 0
				' On Enter in the first box, only a value from 1 to the layer count is kept as
				' W_PNO: with 4 layers, "5" or "0" empties the box. Enter in the second box opens
				' SNAME(1) only while L_PRC_SW is 0.
				If INS_SW = 0 Then
					If Index = 0 Then
						qq = Val(NO(Index).Text)
						If qq > 0 And qq <= PL_TBL(0).PNo Then
							W_PNO = Val(NO(Index).Text)
                            NO(1).Focus()
                        Else
                            NO(Index).Text = ""
                        End If
					Else
						If L_PRC_SW = 0 Then
                            SNAME(1).Visible = True
                            SNAME(1).Focus()
                        Else
                            NO(0).Focus()
                        End If
					End If
				Else
                    NO(0).Focus()
                End If
            Case Else
                QQ1 = 0
                ' MOJI_CHECK sets QQ1 negative to reject the key. The first accepted key after a
                ' reset saves the pre-edit text into back_text for Escape.
                MOJI_CHECK(KeyAscii, QQ1)
                If QQ1 < 0 Then
                    KeyAscii = 0
                Else
                    If first_sw = 0 Then
                        back_text = NO(Index).Text
                        first_sw = 1
                    End If
                End If
        End Select
		eventArgs.KeyChar = Chr(KeyAscii)
		' A KeyAscii of 0 marks the key as handled, so Enter and rejected characters never reach
		' the box.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
    End Sub
    Private Function NM_SETN() As String
        If W_ZOK = 0 Then
            NM_SETN = ""
        Else
            ' Str puts a leading space before a non-negative number, so a W_LNO of 3 yields "  3:"
            ' followed by the layer name.
            NM_SETN = " " & Str(W_LNO) & ":" & DataSet.Instance().Atr.LayerName(W_ZOK)
        End If
    End Function

End Class
