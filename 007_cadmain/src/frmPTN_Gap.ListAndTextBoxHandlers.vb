' Handles events for a settings form with four name lists, several combo boxes and groups of
' numeric text boxes. The four lists share one inline editor, SetTxt, and its label SgPtLbl. Two
' form fields coordinate them: SetKind names the list being edited (0 PrSgList, 1 SpSgList, 2
' PrPtList, 3 SpPtList, -1 none) and ItemSet holds the row (-1 none, 100 appending a new name).
' Each accepted list or combo change is copied into AutoPara and sets AutoUp to 1. Text boxes
' commit on Leave after ChkValue, and the Enter key moves focus around each box group.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

	''' <summary>
	''' Records the first selected PrPtList row in ItemSet and makes list 2 the editor target; a
	''' right click on a non-blank row asks for confirmation and then deletes that row.
	''' </summary>
	Private Sub PrPtList_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PrPtList.MouseDown
		' MouseButtons.Left (&H100000) becomes 1 and MouseButtons.Right (&H200000) becomes 2,
		' which is the value tested below.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim i As Short
		' Only the first selected row counts. When nothing is selected, ItemSet keeps its old
		' value, so the -1 left by a delete or a closed edit is what stops the handler at the
		' check below.
		For i = 0 To PrPtList.Items.Count - 1
			If PrPtList.GetSelected(i) Then
				ItemSet = CInt(i)
				Exit For
			End If
		Next 
		' SetKind is set before the ItemSet check, so a DoubleClick that follows edits this list;
		' SetTxt_KeyPress uses SetKind to pick the list and AutoPara array to update.
		SetKind = 2
		If ItemSet < 0 Then Exit Sub
		If Button = 2 Then
			' A blank row is not offered for deletion; the click only closes any open editor.
			If Len(Trim(GetItemString(PrPtList, ItemSet))) = 0 Then
				SetKind = -1
				If SetTxt.Visible = True Then
					SetTxt.Visible = False
					SgPtLbl.Visible = False
				End If
			Else
				' The editor is hidden before the confirmation dialog appears.
				If SetTxt.Visible = True Then SetTxt.Visible = False
				Select Case MsgBox(UpgradeUtility.ResourcesGetString(8261) & UpgradeUtility.ResourcesGetString(6286) & " " & GetItemString(PrPtList, ItemSet) & " " & UpgradeUtility.ResourcesGetString(3684), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3723))
					Case MsgBoxResult.Ok
						PrPtList.Items.RemoveAt(ItemSet)
						' Later names shift down one slot so the array stays aligned with the list
						' indexes. With PrPtCnt 3 and ItemSet 1, name(1) takes name(2), name(2)
						' takes name(3), and the count then drops to 2.
						For i = 0 To AutoPara.PrPtCnt - 1
							If i >= ItemSet Then
								If i < AutoPara.PrPtCnt Then
									AutoPara.PrPtName(i) = Trim(AutoPara.PrPtName(i + 1))
								Else
									AutoPara.PrPtName(i) = ""
								End If
							End If
						Next 
						AutoPara.PrPtCnt = AutoPara.PrPtCnt - 1
						' ItemSet returns to -1, so a DoubleClick without a fresh selection does
						' nothing.
						ItemSet = -1
						AutoUp = 1
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Opens the inline editor on the row chosen by the MouseDown that WinForms raises before
	''' DoubleClick, which also set SetKind to 0; the label is assembled from resource strings.
	''' </summary>
	Private Sub PrSgList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrSgList.DoubleClick
		If ItemSet < 0 Then Exit Sub
		SetTxt.Text = Trim(GetItemString(PrSgList, ItemSet))
		SgPtLbl.Text = UpgradeUtility.ResourcesGetString(8261) & UpgradeUtility.ResourcesGetString(3086) & UpgradeUtility.ResourcesGetString(1182)
		SgPtLbl.Visible = True
		SetTxt.Visible = True
		' Focusing SetTxt runs SetTxt_Enter, which saves this starting text for the unchanged
		' check on Enter.
		SetTxt.Focus()
	End Sub

	''' <summary>
	''' Works like PrPtList_MouseDown, but for PrSgList, with SetKind 0 and the PrSg name array and
	''' count.
	''' </summary>
	Private Sub PrSgList_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PrSgList.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim i As Short
		For i = 0 To PrSgList.Items.Count - 1
			If PrSgList.GetSelected(i) Then
				ItemSet = CInt(i)
				Exit For
			End If
		Next 
		SetKind = 0
		If ItemSet < 0 Then Exit Sub
		If Button = 2 Then
			If Len(Trim(GetItemString(PrSgList, ItemSet))) = 0 Then
				SetKind = -1
				If SetTxt.Visible = True Then
					SetTxt.Visible = False
					SgPtLbl.Visible = False
				End If
			Else
				If SetTxt.Visible = True Then SetTxt.Visible = False
				Select Case MsgBox(UpgradeUtility.ResourcesGetString(8261) & UpgradeUtility.ResourcesGetString(3086) & " " & GetItemString(PrSgList, ItemSet) & " " & UpgradeUtility.ResourcesGetString(3684), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3723))
					Case MsgBoxResult.Ok
						PrSgList.Items.RemoveAt(ItemSet)
						For i = 0 To AutoPara.PrSgCnt - 1
							If i >= ItemSet Then
								If i < AutoPara.PrSgCnt Then
									AutoPara.PrSgName(i) = Trim(AutoPara.PrSgName(i + 1))
								Else
									AutoPara.PrSgName(i) = ""
								End If
							End If
						Next 
						AutoPara.PrSgCnt = AutoPara.PrSgCnt - 1
						ItemSet = -1
						AutoUp = 1
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Stores the item data of the chosen entry, not its index, as RootPtnD(0); the IsInitializing
	''' check keeps the form's own filling of the combo from flagging a change.
	''' </summary>
	Private Sub PtnDCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PtnDCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		AutoPara.RootPtnD(0) = CShort(GetItemData(PtnDCmb, PtnDCmb.SelectedIndex))
		AutoUp = 1
	End Sub

	''' <summary>
	''' PGrid takes the item data of the selected entry, with the same initialization guard.
	''' </summary>
	Private Sub PtnGrdCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PtnGrdCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		AutoPara.PGrid = GetItemData(PtnGrdCmb, PtnGrdCmb.SelectedIndex)
		AutoUp = 1
	End Sub

	''' <summary>
	''' RtGCmb is a two-element control array: element 0 sets AutoGX and element 1 sets AutoGY. Each
	''' value is the text scaled by 100000 to an integer, so a text of 0.25 becomes 25000.
	''' </summary>
	Private Sub RtGCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RtGCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		Dim i As Short
		Dim j As Short
		i = RtGCmb.GetIndex(CType(eventSender, System.Windows.Forms.ComboBox))
		If i = 0 Then
			AutoPara.AutoGX = CInt(RtGCmb(i).Text * 100000.0#)
			j = 1
		Else
			AutoPara.AutoGY = CInt(RtGCmb(i).Text * 100000.0#)
			j = 0
		End If
		' When GSync is checked, the partner combo takes the same index and its value is stored
		' too. Assigning SelectedIndex raises the partner's SelectedIndexChanged when the index
		' differs; that nested call finds both indexes already equal, so it only rewrites the same
		' values.
		If GSync.CheckState > 0 Then
			RtGCmb(j).SelectedIndex = RtGCmb(i).SelectedIndex
			If j = 0 Then
				AutoPara.AutoGY = CInt(RtGCmb(j).Text * 100000.0#)
			Else
				AutoPara.AutoGX = CInt(RtGCmb(j).Text * 100000.0#)
			End If
		End If
		AutoUp = 1
	End Sub
	''' <summary>
	''' Commits a typed value rather than a picked one: Return stores the text, scaled by 100000, in
	''' AutoGX or AutoGY. Blank text is ignored, and GSync is not applied on this path.
	''' </summary>
	Private Sub RtGCmb_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles RtGCmb.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short
		Index = RtGCmb.GetIndex(CType(eventSender, System.Windows.Forms.ComboBox))
		If KeyCode = System.Windows.Forms.Keys.Return Then
			If Len(Trim(RtGCmb(Index).Text)) = 0 Then Exit Sub
			If Index = 0 Then
				AutoPara.AutoGX = CInt(RtGCmb(Index).Text * 100000.0#)
			Else
				AutoPara.AutoGY = CInt(RtGCmb(Index).Text * 100000.0#)
			End If
			AutoUp = 1
		End If
	End Sub
	''' <summary>
	''' Filters each typed character through MOJI_CHECK with check kind 1; a negative ChkKind
	''' afterward means the character is rejected, and Handled then drops it.
	''' </summary>
	Private Sub RtGCmb_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles RtGCmb.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim Index As Short
		Index = RtGCmb.GetIndex(CType(eventSender, System.Windows.Forms.ComboBox))
		Dim ChkKind As Short = 1
		MOJI_CHECK(KeyAscii, ChkKind)
		If ChkKind < 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Saves the text present when the editor gains focus, so SetTxt_KeyPress can tell whether
	''' Enter changed anything.
	''' </summary>
	Private Sub SetTxt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SetTxt.Enter
		sv_txt = SetTxt.Text
	End Sub

	''' <summary>
	''' Enter commits the inline edit according to SetKind and ItemSet; every other key is filtered
	''' through MOJI_CHECK with check kind 11.
	''' </summary>
	Private Sub SetTxt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SetTxt.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim i As Short
		Dim ChkKind As Short
		Dim j As Boolean
		Select Case KeyAscii
			Case 13 'CR
				' Empty or unchanged text closes the editor without touching any list and returns
				' focus to the list being edited.
				If Len(Trim(SetTxt.Text)) = 0 Or SetTxt.Text = sv_txt Then '無効なキーまたは初期値と同値なら
					ItemSet = -1
					Select Case SetKind
						Case 0
							PrSgList.Focus()
						Case 1
							SpSgList.Focus()
						Case 2
							PrPtList.Focus()
						Case 3
							SpPtList.Focus()
					End Select
					SetKind = -1
					SetTxt.Visible = False
					SgPtLbl.Visible = False
				Else
					' j records that the typed name already exists in the target list. A duplicate
					' closes the editor, and Exit Select leaves before the rename; j also blocks
					' the AutoUp and append steps below.
					j = False
					Select Case SetKind
						Case 0
							For i = 0 To PrSgList.Items.Count - 1
								If GetItemString(PrSgList, i) = Trim(SetTxt.Text) Then
									PrSgList.Focus()
									SetKind = -1
									SetTxt.Visible = False
									SgPtLbl.Visible = False
									j = True
									Exit Select
								End If
							Next 
							' Rows below 100 are renamed in place, in both the list and the
							' AutoPara array. ItemSet 100 is append mode, which is handled after
							' this Select.
							If ItemSet < 100 Then
								SetItemString(PrSgList, ItemSet, Trim(SetTxt.Text))
								AutoPara.PrSgName(ItemSet) = Trim(SetTxt.Text)
							End If
						Case 1
							For i = 0 To SpSgList.Items.Count - 1
								If GetItemString(SpSgList, i) = Trim(SetTxt.Text) Then
									SpSgList.Focus()
									SetKind = -1
									SetTxt.Visible = False
									SgPtLbl.Visible = False
									j = True
									Exit Select
								End If
							Next 
							If ItemSet < 100 Then
								SetItemString(SpSgList, ItemSet, Trim(SetTxt.Text))
								AutoPara.SpSgName(ItemSet) = Trim(SetTxt.Text)
							End If
						Case 2
							For i = 0 To PrPtList.Items.Count - 1
								If GetItemString(PrPtList, i) = Trim(SetTxt.Text) Then
									PrPtList.Focus()
									SetKind = -1
									SetTxt.Visible = False
									SgPtLbl.Visible = False
									j = True
									Exit Select
								End If
							Next 
							If ItemSet < 100 Then
								SetItemString(PrPtList, ItemSet, Trim(SetTxt.Text))
								AutoPara.PrPtName(ItemSet) = Trim(SetTxt.Text)
							End If
						Case 3
							For i = 0 To SpPtList.Items.Count - 1
								If GetItemString(SpPtList, i) = Trim(SetTxt.Text) Then
									SpPtList.Focus()
									SetKind = -1
									SetTxt.Visible = False
									SgPtLbl.Visible = False
									j = True
									Exit Select
								End If
							Next 
							If ItemSet < 100 Then
								SetItemString(SpPtList, ItemSet, Trim(SetTxt.Text))
								AutoPara.SpPtName(ItemSet) = Trim(SetTxt.Text)
							End If
					End Select
					' Reached only after a rename or in append mode, so the parameters are marked
					' as changed.
					If j = False Then
						AutoUp = 1
						' In append mode the name goes to the end of the list and to index Cnt of
						' the array, and then the count rises. When the count reaches 50, the
						' editor closes.
						If ItemSet = 100 Then
							Select Case SetKind 'プリントの場合は終了
								Case 0
									PrSgList.Items.Add((Trim(SetTxt.Text)))
									AutoPara.PrSgName(AutoPara.PrSgCnt) = Trim(SetTxt.Text)
									AutoPara.PrSgCnt = AutoPara.PrSgCnt + 1
									If AutoPara.PrSgCnt >= 50 Then
										PrSgList.Focus()
										SetKind = -1
										ItemSet = -1
										SetTxt.Visible = False
										SgPtLbl.Visible = False
										j = True
									End If
								Case 1
									SpSgList.Items.Add((Trim(SetTxt.Text)))
									AutoPara.SpSgName(AutoPara.SpSgCnt) = Trim(SetTxt.Text)
									AutoPara.SpSgCnt = AutoPara.SpSgCnt + 1
									If AutoPara.SpSgCnt >= 50 Then
										SpSgList.Focus()
										SetKind = -1
										ItemSet = -1
										SetTxt.Visible = False
										SgPtLbl.Visible = False
										j = True
									End If
								Case 2
									PrPtList.Items.Add((Trim(SetTxt.Text)))
									AutoPara.PrPtName(AutoPara.PrPtCnt) = Trim(SetTxt.Text)
									AutoPara.PrPtCnt = AutoPara.PrPtCnt + 1
									If AutoPara.PrPtCnt >= 50 Then
										PrPtList.Focus()
										SetKind = -1
										ItemSet = -1
										SetTxt.Visible = False
										SgPtLbl.Visible = False
										j = True
									End If
								Case 3
									SpPtList.Items.Add((Trim(SetTxt.Text)))
									AutoPara.SpPtName(AutoPara.SpPtCnt) = Trim(SetTxt.Text)
									AutoPara.SpPtCnt = AutoPara.SpPtCnt + 1
									If AutoPara.SpPtCnt >= 50 Then
										SpPtList.Focus()
										SetKind = -1
										ItemSet = -1
										SetTxt.Visible = False
										SgPtLbl.Visible = False
										j = True
									End If
							End Select
							If j Then Exit Sub
							' Clearing the box keeps ItemSet at 100 and SetKind unchanged, so the
							' next Enter appends again. Because sv_txt still holds the text from
							' when the box was entered, retyping that same text counts as
							' unchanged and closes the editor.
							SetTxt.Text = ""
						Else
							' After renaming an existing row, editing ends and focus returns to
							' its list.
							ItemSet = -1
							Select Case SetKind
								Case 0
									PrSgList.Focus()
								Case 1
									SpSgList.Focus()
								Case 2
									PrPtList.Focus()
								Case 3
									SpPtList.Focus()
							End Select
							SetKind = -1
							SetTxt.Visible = False
							SgPtLbl.Visible = False
						End If
					End If
				End If
			Case Else
				ChkKind = 11
				MOJI_CHECK(KeyAscii, ChkKind)
				If ChkKind < 0 Then
					eventArgs.Handled = True
				End If
		End Select
	End Sub

	''' <summary>
	''' Leaving the box for any reason cancels the edit state and hides the editor; the Focus calls
	''' in SetTxt_KeyPress also end up here.
	''' </summary>
	Private Sub SetTxt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SetTxt.Leave
		SetKind = -1
		ItemSet = -1
		SetTxt.Visible = False
		SgPtLbl.Visible = False
	End Sub

	''' <summary>
	''' SgnPrt takes the item data of the selected entry, with the same initialization guard as the
	''' other combos.
	''' </summary>
	Private Sub SgPrCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SgPrCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		AutoPara.SgnPrt = CShort(GetItemData(SgPrCmb, SgPrCmb.SelectedIndex))
		AutoUp = 1
	End Sub

	''' <summary>
	''' Opens the inline editor on the SpPtList row selected by the preceding MouseDown, which set
	''' SetKind to 3.
	''' </summary>
	Private Sub SpPtList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpPtList.DoubleClick
		If ItemSet < 0 Then Exit Sub
		SetTxt.Text = Trim(GetItemString(SpPtList, ItemSet))
		SgPtLbl.Text = UpgradeUtility.ResourcesGetString(1932) & UpgradeUtility.ResourcesGetString(6286) & UpgradeUtility.ResourcesGetString(1182)
		SgPtLbl.Visible = True
		SetTxt.Visible = True
		SetTxt.Focus()
	End Sub

	''' <summary>
	''' Works like PrPtList_MouseDown, but for SpPtList, with SetKind 3 and the SpPt name array and
	''' count.
	''' </summary>
	Private Sub SpPtList_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SpPtList.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim i As Short
		For i = 0 To SpPtList.Items.Count - 1
			If SpPtList.GetSelected(i) Then
				ItemSet = CInt(i)
				Exit For
			End If
		Next 
		SetKind = 3
		If ItemSet < 0 Then Exit Sub
		If Button = 2 Then
			If Len(Trim(GetItemString(SpPtList, ItemSet))) = 0 Then
				SetKind = -1
				If SetTxt.Visible = True Then
					SetTxt.Visible = False
					SgPtLbl.Visible = False
				End If
			Else
				If SetTxt.Visible = True Then SetTxt.Visible = False
				Select Case MsgBox(UpgradeUtility.ResourcesGetString(1932) & UpgradeUtility.ResourcesGetString(6286) & " " & GetItemString(SpPtList, ItemSet) & " " & UpgradeUtility.ResourcesGetString(3684), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3723))
					Case MsgBoxResult.Ok
						SpPtList.Items.RemoveAt(ItemSet)
						For i = 0 To AutoPara.SpPtCnt - 1
							If i >= ItemSet Then
								If i < AutoPara.SpPtCnt Then
									AutoPara.SpPtName(i) = Trim(AutoPara.SpPtName(i + 1))
								Else
									AutoPara.SpPtName(i) = ""
								End If
							End If
						Next 
						AutoPara.SpPtCnt = AutoPara.SpPtCnt - 1
						ItemSet = -1
						AutoUp = 1
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Opens the inline editor on the SpSgList row selected by the preceding MouseDown, which set
	''' SetKind to 1.
	''' </summary>
	Private Sub SpSgList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpSgList.DoubleClick
		If ItemSet < 0 Then Exit Sub
		SetTxt.Text = Trim(GetItemString(SpSgList, ItemSet))
		SgPtLbl.Text = UpgradeUtility.ResourcesGetString(1932) & UpgradeUtility.ResourcesGetString(3086) & UpgradeUtility.ResourcesGetString(1182)
		SgPtLbl.Visible = True
		SetTxt.Visible = True
		SetTxt.Focus()
	End Sub

	''' <summary>
	''' Works like PrPtList_MouseDown, but for SpSgList, with SetKind 1 and the SpSg name array and
	''' count.
	''' </summary>
	Private Sub SpSgList_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SpSgList.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim i As Short
		For i = 0 To SpSgList.Items.Count - 1
			If SpSgList.GetSelected(i) Then
				ItemSet = CInt(i)
				Exit For
			End If
		Next 
		SetKind = 1
		If ItemSet < 0 Then Exit Sub
		If Button = 2 Then
			If Len(Trim(GetItemString(SpSgList, ItemSet))) = 0 Then
				SetKind = -1
				If SetTxt.Visible = True Then
					SetTxt.Visible = False
					SgPtLbl.Visible = False
				End If
			Else
				If SetTxt.Visible = True Then SetTxt.Visible = False
				Select Case MsgBox(UpgradeUtility.ResourcesGetString(1932) & UpgradeUtility.ResourcesGetString(3086) & " " & GetItemString(SpSgList, ItemSet) & " " & UpgradeUtility.ResourcesGetString(3684), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(3723))
					Case MsgBoxResult.Ok
						SpSgList.Items.RemoveAt(ItemSet)
						For i = 0 To AutoPara.SpSgCnt - 1
							If i >= ItemSet Then
								If i < AutoPara.SpSgCnt Then
									AutoPara.SpSgName(i) = Trim(AutoPara.SpSgName(i + 1))
								Else
									AutoPara.SpSgName(i) = ""
								End If
							End If
						Next 
						AutoPara.SpSgCnt = AutoPara.SpSgCnt - 1
						ItemSet = -1
						AutoUp = 1
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' txtArea holds four coordinate boxes; on entry the box is handed to SelValue.
	''' </summary>
	Private Sub txtArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtArea.Enter
		Dim Index As Short
		Index = txtArea.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
		SelValue(txtArea(Index))
	End Sub
	Private Sub txtArea_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtArea.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Dim Index, ii As Short
		Index = txtArea.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
		Select Case KeyAscii
			Case 13 'CR
				' Enter moves focus through boxes 0, 1, 2, 3 and back to 0, and Handled stops the
				' key from reaching the box.
				ii = (Index + 1) Mod 4
				txtArea(ii).Focus()
				eventArgs.Handled = True
				Exit Sub
			Case Else
		End Select
	End Sub
	Private Sub txtArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtArea.Leave
		Dim Index, ix As Short

		Index = txtArea.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
		' Even indexes are X and odd indexes are Y of point Index divided by two, rounded down, so
		' index 3 gives ix 1 and sets pt(1).Y. The typed value is offset by KGX or KGY of TF_IX(0)
		' before it is stored in tara(nara), and then DispSqr(3) is called.
		ix = Int(Index / 2)
		If (Index And 1) Then
			With tara(nara).pt(ix)
				.Y = Val(txtArea(Index).Text) + BoadFileModule.TF_IX(0).KGY
			End With
		Else
			With tara(nara).pt(ix)
				.X = Val(txtArea(Index).Text) + BoadFileModule.TF_IX(0).KGX
			End With
		End If
		DispSqr(3)
    End Sub

    Private Sub txtGap_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGap.Enter
        Dim Index As Short
        Index = txtGap.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        SelValue(txtGap(Index))
    End Sub

    ''' <summary>
    ''' Enter moves to the next enabled box among the 36, wrapping from 35 back to 0, so disabled
    ''' boxes are skipped.
    ''' </summary>
    Private Sub txtGap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGap.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim Index, ii As Short
        Index = txtGap.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        Select Case KeyAscii
            Case 13 'CR
                ii = Index
                Do
                    ii = ((ii + 1) Mod 36)
                Loop Until txtGap(ii).Enabled = True
                txtGap(ii).Focus()
                eventArgs.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Text that fails ChkValue beeps and is passed to DispGap(Index) instead of SetGap, so it is
    ''' not stored.
    ''' </summary>
    Private Sub txtGap_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGap.Leave
        Dim Index As Short
        Index = txtGap.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        If Not ChkValue(txtGap(Index)) Then
            Beep()
            DispGap(Index)
        Else
            SetGap(Index)
        End If
    End Sub

    ''' <summary>
    ''' Box 0 of txtGapL takes no input: its Enter and Leave handlers return at once, and its
    ''' KeyPress handler swallows every key.
    ''' </summary>
    Private Sub txtGapL_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGapL.Enter
        Dim Index As Short
        Index = txtGapL.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        If Index = 0 Then Exit Sub
        SelValue(txtGapL(Index))
    End Sub

    Private Sub txtGapL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGapL.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim Index, ii As Short
        Index = txtGapL.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        If Index = 0 Then
            eventArgs.Handled = True
            Exit Sub
        End If
        Select Case KeyAscii
            Case 13 'CR
                ii = Index
                Do
                    ' Enter moves to the next enabled box among the four, wrapping from 3 back to
                    ' 0.
                    ii = ((ii + 1) Mod 4)
                Loop Until txtGapL(ii).Enabled = True
                txtGapL(ii).Focus()
                eventArgs.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub txtGapL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGapL.Leave
        Dim Index As Short
        Index = txtGapL.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        If Index = 0 Then Exit Sub
        If Not ChkValue(txtGapL(Index)) Then
            DispGapL()
        Else
            ' The box index is offset by the VSGap scroll position to address the underlying row,
            ' so with VSGap.Value 5, box 2 edits row 7. SetGapL is called only when that box's
            ' cmbDCD has a selection.
            EditIndex = Index + VSGap.Value
            If cmbDCD(Index).SelectedIndex >= 0 Then
                SetGapL()
            End If
        End If
    End Sub

    Private Sub txtWGap_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWGap.Enter
        SelValue(txtWGap)
    End Sub

    ''' <summary>
    ''' Enter jumps to the first enabled txtGap box; ii starts at -1, so the search begins at box 0.
    ''' </summary>
    Private Sub txtWGap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtWGap.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim ii As Short
        Select Case KeyAscii
            Case 13 'CR
                ii = -1
                Do
                    ii = ((ii + 1) Mod 36)
                Loop Until txtGap(ii).Enabled = True
                txtGap(ii).Focus()
                eventArgs.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Hides fraIGap. If the value passes ChkValue, it is copied into enabled txtGap boxes: all of
    ''' them when ClrIdx is 0, otherwise the block of six for that ClrIdx, so ClrIdx 2 covers boxes
    ''' 6 to 11.
    ''' </summary>
    Private Sub txtWGap_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWGap.Leave
        Dim i, ix As Short
        fraIGap.Visible = False
        If Not ChkValue(txtWGap) Then
            Beep()
        Else
            If ClrIdx = 0 Then
                For i = 0 To 35
                    If txtGap(i).Enabled Then txtGap(i).Text = txtWGap.Text
                Next
            Else
                ix = (ClrIdx - 1) * 6
                For i = ix To ((ClrIdx * 6) - 1)
                    If txtGap(i).Enabled Then txtGap(i).Text = txtWGap.Text
                Next
            End If
            ' SetGap is called once with -1 rather than with the index of a single box, since
            ' several boxes may have changed.
            SetGap(-1)
        End If
    End Sub
End Class
