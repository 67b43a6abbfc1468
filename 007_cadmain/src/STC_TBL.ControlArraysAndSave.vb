' Builds indexed control arrays from separately declared text boxes, labels and buttons so the
' form's code can address them by number, and handles the form's confirm click. InitializeControl
' fills the button arrays, then the text boxes (wiring their shared Leave, KeyPress, KeyDown and
' Enter handlers), then the labels. The confirm handler either takes one stack code from DIN(13)
' when wx(19) is 84, or, once STC_UPDATE_SW is nonzero, saves and publishes stack and table
' changes, redraws, and checks that stack_cd is still listed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary

Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form

	'UPGRADE_NOTE: _KYIN_5 はフォーム STC_TBL 上のコード内で参照されています。コントロールがフォームに追加されたかどうかを表示するようにプロパティが設定されていません。
	Public WithEvents _KYIN_5 As System.Windows.Forms.TextBox
	'UPGRADE_NOTE: _LB_5 はフォーム STC_TBL 上のコード内で参照されています。コントロールがフォームに追加されたかどうかを表示するようにプロパティが設定されていません。
	Public WithEvents _LB_5 As System.Windows.Forms.Label
	'UPGRADE_NOTE: _KYIN_4 はフォーム STC_TBL 上のコード内で参照されています。コントロールがフォームに追加されたかどうかを表示するようにプロパティが設定されていません。
	Public WithEvents _KYIN_4 As System.Windows.Forms.TextBox
	'UPGRADE_NOTE: _LB_4 はフォーム STC_TBL 上のコード内で参照されています。コントロールがフォームに追加されたかどうかを表示するようにプロパティが設定されていません。
	Public WithEvents _LB_4 As System.Windows.Forms.Label

	Private Sub InitializeTextBox()
		' Slot 0 stays Nothing so indexes 1 to 5 match the control suffixes, and the loop skips it
		' when attaching handlers.
		KYIN = New System.Windows.Forms.TextBox(5) {}
		KYIN(0) = Nothing
		KYIN(1) = _KYIN_1
		KYIN(2) = _KYIN_2
		KYIN(3) = _KYIN_3
		KYIN(4) = _KYIN_4
		KYIN(5) = _KYIN_5
		For i As Integer = 0 To KYIN.Length - 1
			If KYIN(i) Is Nothing Then Continue For
			AddHandler KYIN(i).Leave, AddressOf KYIN_Leave
			AddHandler KYIN(i).KeyPress, AddressOf KYIN_KeyPress
			AddHandler KYIN(i).KeyDown, AddressOf KYIN_KeyDown
			AddHandler KYIN(i).Enter, AddressOf KYIN_Enter
		Next i
	End Sub

	Private Sub InitializeLabel()
		LB = New System.Windows.Forms.Label(5) {}
		LB(0) = Nothing
		LB(1) = _LB_1
		LB(2) = _LB_2
		LB(3) = _LB_3
		LB(4) = _LB_4
		LB(5) = _LB_5
	End Sub

	Private Sub InitializeButtons()
		' These arrays are not created here, so they must already be sized before this runs.
		SIZ_OK(0) = _SIZ_OK_0
		SIZ_OK(1) = _SIZ_OK_1
		PCMD(0) = _PCMD_0
		PCMD(1) = _PCMD_1
		PCMD(2) = _PCMD_2
		PCMD(3) = _PCMD_3
		PCMD(4) = _PCMD_4
		CAN(0) = _CAN_0
		CAN(1) = _CAN_1
		OK(0) = _OK_0
		OK(1) = _OK_1
	End Sub

	Private Sub InitializeControl()
		InitializeButtons()
		InitializeTextBox()
		InitializeLabel()
	End Sub

	Private Sub CMD_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_OK.Click
		Dim STC_FDAT As Short
		Dim STC_CD As Short
		Dim DMY As Integer
		Dim S, I As Short
		Dim jj As Short

		' The value is range-checked before narrowing to Short, so 40000 exits instead of
		' overflowing, and zero also exits without closing the form.
		If wx(19) = 84 Then
			Dim V As Double = Val(DIN(13).Text)
			If V < Short.MinValue Or V > Short.MaxValue Then Exit Sub
			S = V
			If S = 0 Then Exit Sub
			stack_cd = S
			jj = 1
			STAC_TO_DCODE(jj, stack_cd)
			Me.Close()
			Exit Sub
		End If
		If STC_UPDATE_SW = 0 Then
			Exit Sub

		End If

		If Common.FileUtility.GetFileExists(B_FILE_NAME) And M_USER_SW = 1 Then
			Call DataSetLibrary.DataSet.ActiveBoardFile().Stack.Save(B_FILE_NAME)

			STC_FDAT = 1 'UPDAT

			CF_TFDT_SET(STC_FDAT, STC_CD)

			' When CF_TFDT_SET leaves STC_CD as 2, the handler stops before the second table
			' write, the redraw and the stack check.
			If STC_CD = 2 Then
				Exit Sub
			End If

			STC_FDAT = 10 'UPDAT
			DMY = 0

			CF_TFDT_PUT(STC_FDAT, DMY, 0, 0)

		End If

		If D_CODE_ADD_SW = 1 And mini_win_ON(10) = ShowStatus.Show Then
			If DC_TBL(DC_TBL(0).cd).cd >= 9999 Then
				For I = 1 To DC_TBL(0).cd
					If DC_TBL(I).cd > 9999 Then
						Exit For
					End If
				Next I
			End If
			' Copies entries 1 to TBL_EX(0).cd into Apt, then writes DC_TBL_MAX() at index 0.
			For I = 1 To TBL_EX(0).cd
				DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(I, TBL_EX(I).cd, TBL_EX(I).typ, TBL_EX(I).Rarray)
			Next I
			DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, DC_TBL_MAX())
		End If
		Call REDRAW_WIN()

		Application.DoEvents()

		DMY = PickAll()

		Call MapAll()


		STC_UPDATE_SW = 2

		' A stack_cd still found among ST_TABL entries 1 to ST_TABL(0).SCD is kept; otherwise the
		' first entry becomes current.
		For I = 1 To ST_TABL(0).SCD
			If ST_TABL(I).SCD = stack_cd Then Exit Sub
		Next I

		stack_cd = ST_TABL(1).SCD
		jj = 1
		STAC_TO_DCODE(jj, stack_cd)

	End Sub
End Class
