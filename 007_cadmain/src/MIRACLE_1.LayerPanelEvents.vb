' Handles the layer panel's controls on the main form by updating shared state such as REF_TYPE,
' Junction, SOU_DISP_NO and the layer flags in ActiveBoardFile.Tfix, then asking for a repaint.
' The two BH toggles call work_dw.RefreshPicture, while the all-on and all-off buttons call
' REDRAW_WIN only when DispAllways is set. The layer list and the button strip are alternate
' views, swapped by cmdJunction.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.ConstantsModule
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage

Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every key is swallowed: KeyAscii is forced to 0, so KeyChar becomes Chr(0) and Handled is
	''' set.
	''' </summary>
	Private Sub bai_txt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then

            eventArgs.Handled = True

        End If

    End Sub

	Private Sub BH_B_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BH_B.CheckedChanged
		' Bit value 2 of REF_TYPE follows BH_B; the &HFFFD mask clears only that bit, so REF_TYPE
		' 3 becomes 1.
		If BH_B.Checked Then
			REF_TYPE = REF_TYPE Or 2
		Else
			REF_TYPE = REF_TYPE And &HFFFD
		End If
		work_dw.P1.Focus()
		work_dw.RP_SourceReDraw = True
		work_dw.RefreshPicture(0, True)
	End Sub
	
	Private Sub BH_T_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BH_T.CheckedChanged
		' Bit value 1 of REF_TYPE follows BH_T; &HFFFE clears only that bit, so REF_TYPE 3 becomes
		' 2.
		If BH_T.Checked Then
			REF_TYPE = REF_TYPE Or 1
		Else
			REF_TYPE = REF_TYPE And &HFFFE
		End If
		work_dw.P1.Focus()
		work_dw.RP_SourceReDraw = True
		work_dw.RefreshPicture(0, True)
	End Sub
	
	Private Sub cmdJunction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdJunction.Click
        Dim roop As Short
		' Junction 0 switches to the button strip and 1 switches back to the list; any other value
		' changes nothing here.
		If Junction = 0 Then
			lstViewLay.Visible = False
			Junction = 1
			roop = TOP_SOU_NO
			YOKO_BTN_SET(1)
			' Scrolls the strip to TOP_SOU_NO only when it is positive and the scrollbar is shown.
			If roop > 0 And vs1.Visible Then
				vs1.Value = roop
				vs1_Change(vs1.Value)
			End If
			' The three menu checks mirror the chosen view.
			_lay_list.Checked = False
			_lay_normal.Checked = True
			_lay_lay.Checked = False
		ElseIf Junction = 1 Then 
            For roop = 0 To yoko_sw_maxno
                sou(roop).Visible = False
                L_COL(roop).Visible = False
                F_COL(roop).Visible = False
            Next roop
			vs1.Visible = False
			Junction = 0
			lstViewLay.Visible = True
			_lay_list.Checked = True
			_lay_normal.Checked = False
			_lay_lay.Checked = False
		End If
		MoveMainFocus()
	End Sub
	
	Private Sub DISP_OFF_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DISP_OFF.Click
		Dim sw As Short
        Dim sw_pos As Short
        Dim dumWide As Short
		For sw = 1 To SOU_NO_MAX
			sw_pos = SOU_NO_TOU(sw)
			' The active layer is skipped, so it stays displayed.
			If sw_pos <> ACT_SOU_NO Then
                ActiveBoardFile.Tfix.SetKASI(sw_pos, 1)
                SOU_DISP_NO(sw) = 0
				' Converts the layer index to its slot on the strip: with TOP_SOU_NO 5, layer 7
				' uses slot 2; slots outside 0 to yoko_sw_maxno are off screen and left untouched.
				dumWide = sw - TOP_SOU_NO
				If dumWide >= 0 And dumWide <= yoko_sw_maxno Then
					sou(dumWide).ForeColor = System.Drawing.Color.Black
					sou(dumWide).Checked = False
					L_COL(dumWide).BackColor = System.Drawing.Color.Black
					F_COL(dumWide).BackColor = System.Drawing.Color.Black
					sou(dumWide).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
				End If
			End If
		Next sw
		If DispAllways Then REDRAW_WIN()
		MoveMainFocus()
	End Sub
	
	''' <summary>
	''' Lets other code run the DISP_ON handler without a real click.
	''' </summary>
	Public Sub DISP_ON_Click()
		DISP_ON_ClickEvent(DISP_ON, New System.EventArgs())
	End Sub
	
	Private Sub DISP_ON_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DISP_ON.Click
		Dim sw As Short
        Dim sw_pos As Short
        Dim dumWide As Short
		' Unlike DISP_OFF, this includes the active layer, and visible slots get their stored OLE
		' colours back.
		For sw = 1 To SOU_NO_MAX
			sw_pos = SOU_NO_TOU(sw)
            ActiveBoardFile.Tfix.SetKASI(sw_pos, 0)
            SOU_DISP_NO(sw) = 1
			dumWide = sw - TOP_SOU_NO
			If dumWide >= 0 And dumWide <= yoko_sw_maxno Then
				L_COL(dumWide).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_L_COL(sw))
				F_COL(dumWide).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_F_COL(sw))
			End If
		Next sw
		If DispAllways Then REDRAW_WIN()
		MoveMainFocus()
	End Sub

	Private Sub lstViewLay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstViewLay.SelectedIndexChanged
        Dim idx, Redraw As Short

		Redraw = 0
		For idx = 0 To lstViewLay.Items.Count - 1
			If lstViewLay.GetSelected(idx) Then
				' Each selected row idx maps to layer idx + 1; the first call gets Redraw 0 and
				' later ones 1.
				Call ChangeView(CShort(idx + 1), Redraw)
				Redraw = 1
			End If
		Next idx
		Call ChangeView(0, -1)
		Call SetActiveLayer()
	End Sub
	
	Private Sub lstViewLay_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstViewLay.MouseDown
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			' The right-click window opens only when PayViewer is set.
			If PayViewer Then
                GLOBAL_Renamed.WindowShow(frmDisLay, Me)
            End If
        End If

    End Sub

    Private Sub lstViewLay_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstViewLay.MouseMove
        ' MouseButtons values are multiples of &H100000, so Left gives 1 and Right 2; Shift,
        ' Control and Alt give 1, 2 and 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Call ProcessInt(1, 0)

	End Sub
	
	Private Sub SetDefault()
		HatSW = True
	End Sub

End Class
