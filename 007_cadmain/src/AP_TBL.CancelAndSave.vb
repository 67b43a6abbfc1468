' Cancels an edit on this table form, or, when the process switch is 2 and the first input field
' reads as zero, deletes an entry from the tbl array and redraws the nine visible rows. Either way
' it then puts the type buttons, panels and command buttons back to their normal state and clears
' the edit indexes. Mouse-move handlers show prompts, and Save runs the first command button's
' click handler.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Partial Friend Class AP_TBL
	Inherits System.Windows.Forms.Form
	'=========================================================
	'=========================================================
#Region "Windows フォーム デザイナで生成されたコード "
#End Region 
    Private Sub DC_CAN_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DC_CAN.Click
        On Error GoTo DC_CAN_CLICK_err
        Dim n As Short
        Dim j As Short
        Dim l As Short
        Dim g As Single
        g = Val(KYIN(0).Text)
        ' Cancel is refused for type 3, unless this is the delete case, when the matching entry's
        ' R(0) equals R(1).
        If K_TYP = 3 And (PRC_SW <> 2 Or g <> 0) Then
            For j = 1 To TBL_MAX
                If tbl(j).cd = K_CODE Then Exit For
            Next
            If tbl(j).R(0) = tbl(j).R(1) Then
                MsgBox(ResourcesGetString(7059), , ResourcesGetString(1562))
                Exit Sub
            End If
        End If
DC_CAN_CLICK_1: 
		Timer1.Enabled = False
		Me.Width = Me.Width - Me.ClientRectangle.Width + FM_cmd(1).Left + FM_cmd(1).Width + 8
DC_CAN_CLICK_2: 
		If PRC_SW = 2 And g = 0 Then
DC_CAN_CLICK_2_1: 
			' With no selected row, nothing is deleted and the later reset steps still run.
			If BK_CD_IND = -1 Then GoTo DC_CAN_CLICK_3
DC_CAN_CLICK_2_2: 
			K_CODE = 0
DC_CAN_CLICK_2_3: 
			DCD_UPD_sw = 1
DC_CAN_CLICK_2_4: 
			' Entries after H_DC shift down one slot, overwriting tbl(H_DC); with TBL_MAX 5 and
			' H_DC 2, tbl(2..4) take tbl(3..5) and the count becomes 4.
			For l = H_DC + 1 To TBL_MAX
DC_CAN_CLICK_2_5: 
				tbl(l - 1) = tbl(l)
DC_CAN_CLICK_2_6: 
			Next 
DC_CAN_CLICK_2_7: 
			TBL_MAX = TBL_MAX - 1
DC_CAN_CLICK_2_8: 
			' Slot 0's cd field holds the entry count.
			tbl(0).cd = TBL_MAX
DC_CAN_CLICK_2_9: 
			' Nine rows are visible, so with TBL_MAX 12 the scrollbar's reachable top value is 3.
			If TBL_MAX > 9 Then
				VS1.Maximum = TBL_MAX - 9 + VS1.LargeChange - 1
			Else
				VS1.Maximum = 0 + VS1.LargeChange - 1
DC_CAN_CLICK_2_10: 
				VS1.Visible = False
			End If
DC_CAN_CLICK_2_11: 
			TOP_DISP = VS1.Value
DC_CAN_CLICK_2_12: 
			For n = 1 To 9
				l = TOP_DISP + n
				If l <= TBL_MAX Then
					' Rows past the last entry show a placeholder code and hide their shape and
					' size controls.
					TBL_DISP((n - 1), l, 2)
				Else
DC_CAN_CLICK_2_13: 
					D_COD(n - 1).Text = "D****"
					keijo(n - 1).Visible = False
					SIZ(n - 1).Visible = False
				End If
DC_CAN_CLICK_2_14: 
			Next 
		Else
DC_CAN_CLICK_2_15: 
			If BK_CD_IND >= 0 Then D_COD(BK_CD_IND).Checked = False
		End If
DC_CAN_CLICK_3: 
		If K_TYP >= 0 Then
			n = K_TYP
DC_CAN_CLICK_3_1: 
			Call K_TYP_Cnv(n, 0)
			If (n <> 7) And (n <> 15) Then typ(n).Visible = True
			Htyp(n).Visible = False
		End If
DC_CAN_CLICK_4: 
		TOROKU.Visible = False
DC_CAN_CLICK_5: 
		P1.Visible = False
DC_CAN_CLICK_5_1: 
		For n = 0 To 5
DC_CAN_CLICK_5_2: 
			FM_cmd(n).Visible = True
DC_CAN_CLICK_5_3: 
		Next 
DC_CAN_CLICK_6: 
		BK_CD_IND = -1
DC_CAN_CLICK_6_2: 
		M_IND = -1
DC_CAN_CLICK_6_4: 
		K_TYP = 0
DC_CAN_CLICK_6_5: 
		para_ok = 0
DC_CAN_CLICK_7: 
		wx(12) = 28
DC_CAN_CLICK_8: 
		F1.Enabled = True
DC_CAN_CLICK_9: 
		LFlag = True
DC_CAN_CLICK_901: 
		_FM_cmd_5.Focus()
DC_CAN_CLICK_902: 
		LFlag = False
DC_CAN_CLICK_903: 
		Call vs1_Change(VS1.Value)
		Exit Sub
DC_CAN_CLICK_err: 
		' Any runtime error skips only the failing line, so the remaining reset steps still run.
		Resume Next
	End Sub
	Private Sub DC_CAN_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DC_CAN.MouseMove
		Call MSG_DISP(71)
	End Sub
	Private Sub DC_OK_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		Call MSG_DISP(70)
	End Sub
	'=====================================================
	Public Sub Save()
		Call FM_cmd_ClickEvent(_FM_cmd_0, New System.EventArgs())
	End Sub
End Class
