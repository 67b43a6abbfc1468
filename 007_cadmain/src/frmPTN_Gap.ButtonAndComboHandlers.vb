' Event handlers for a form that edits two shared tables: areas (tara, with notara entries and
' nara as the current index) and gap tables (tgap, notgap, ngap). Most combo handlers write
' straight into the current area and return early while IsInitializing or inh is set. The add and
' delete buttons shift array entries without renumbering the others, then rebuild the up-down
' lists in reverse, so list index equals count minus one minus array index. The execute button
' copies the gap tables into the active board file and saves them. It can then run automatic
' routing twice, the second time with the horizontal and vertical root layers swapped.
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports Common
Imports Common.UpgradeUtility
Imports DataSetLibrary.MainLibrary
Imports DataSetLibrary.ToolLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' WithEvents is what lets the Handles clauses below bind these buttons to their click
	''' handlers.
	''' </summary>
	Public WithEvents cmdAIni As System.Windows.Forms.Button
	Public WithEvents cmdADel As System.Windows.Forms.Button
	Public WithEvents cmdAAdd As System.Windows.Forms.Button
	Public WithEvents cmdfrCancel As System.Windows.Forms.Button
	Public WithEvents cmdfrExec As System.Windows.Forms.Button
	Public WithEvents CmdExec As System.Windows.Forms.Button
	Public WithEvents cmdCAdd As System.Windows.Forms.Button
	Public WithEvents cmdCDel As System.Windows.Forms.Button
	Public WithEvents cmdGet As System.Windows.Forms.Button
	Public WithEvents cmdPut As System.Windows.Forms.Button
	Public WithEvents cmdReport As System.Windows.Forms.Button
	Public WithEvents cmdGap As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdNG As System.Windows.Forms.Button
	Public WithEvents Label31 As System.Windows.Forms.Label
#End Region

	Private Sub Initialize()

		'１．初期化
		AutoPara.Initialize()

	End Sub

	''' <summary>
	''' Returns the angle of the current area, or 0 when no area exists, so callers need no separate
	''' count check.
	''' </summary>
	Function GetAngle() As Single

		If notara = 0 Then GetAngle = 0 : Exit Function

		GetAngle = tara(nara).Ang

	End Function

	''' <summary>
	''' Stores the two corner points of the current area and redraws it. The arguments are only
	''' read, and nothing happens when there are no areas.
	''' </summary>
	Sub SetArea(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)

		If notara = 0 Then Exit Sub

		tara(nara).pt(0).x = x1 : tara(nara).pt(0).Y = y1
		tara(nara).pt(1).x = x2 : tara(nara).pt(1).Y = y2

		DispAra(nara)

		DispSqr(3)

	End Sub

	''' <summary>
	''' Compacts the 36 flags from SettxtGapInf into parallel name and value arrays and returns how
	''' many entries are kept. A result of 1 with gn(0) blank means either at most one entry or all
	''' values equal. For example, values 0.2, 0.2, 0.2 give 1 and a blank name, while 0.2, 0.3 give
	''' 2.
	''' </summary>
	Function GetValidGap(ByVal pn As Short, ByRef og() As Single, ByRef gn() As String, ByRef gp() As Single) As Short

		Dim pl(35) As Boolean
		Dim p As Short
		Dim i As Short

		SettxtGapInf(pn, pl)

		p = 0
		For i = 0 To 35
			If pl(i) = True Then
				gn(p) = GetGapName(i)
				gp(p) = og(i)
				p = p + 1
			End If
		Next i

		GetValidGap = p

		' With zero or one entry there is nothing to compare, so the name is cleared and the count
		' stays as is.
		If p <= 1 Then gn(0) = "" : Exit Function

		Dim s As Single = gp(0)
		' When the loop finds no difference of at least 0.0001, i ends equal to p, which the next
		' test uses to detect that all values are equal.
		For i = 1 To p - 1
			If System.Math.Abs(s - gp(i)) >= 0.0001 Then
				Exit For
			End If
		Next i
		If i >= p Then
			gn(0) = "" : GetValidGap = 1 : Exit Function
		End If

	End Function

	Private Sub chkDis_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDis.CheckStateChanged
		If IsInitializing Then Exit Sub

		' The check state is kept in dArDRC and drives the redraw of the DRC squares for every
		' area.
		dArDRC = chkDis.CheckState

		Call DispDRCSqr(tara, notara, dArDRC)

	End Sub

	Private Sub chkValid_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkValid.CheckStateChanged
		If IsInitializing Then Exit Sub

		' CheckState is stored as its numeric value, so an indeterminate state is kept as well.
		tara(nara).fg = chkValid.CheckState

	End Sub

	Private Sub cmbAngle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAngle.TextChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		If tara Is Nothing Then Exit Sub

		' Val reads only the leading number, so text such as "abc" sets the angle to 0. On Error
		' Resume Next swallows the index error when nara is -1.
		tara(nara).Ang = Val(cmbAngle.Text)

	End Sub

	Private Sub cmbAngle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAngle.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		tara(nara).Ang = Val(VB6.GetItemString(cmbAngle, cmbAngle.SelectedIndex))

	End Sub

	Private Sub cmbDCD_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDCD.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		' cmbDCD is a control array, and this index is the row on screen, not the table row.
		Dim Index As Short = cmbDCD.GetIndex(eventSender)
		On Error Resume Next

		If inh Then Exit Sub

		If init Then Exit Sub

		If Me.cmbDCD(Index).SelectedIndex = -1 Then Exit Sub

		' EditIndex adds the scroll offset to turn the screen row into the table row, e.g. screen
		' row 1 at VSGap.Value 4 gives 5.
		EditIndex = Index + Me.VSGap.Value

		' Choosing item 0 clears the selection, which raises this event again and exits at the -1
		' test above.
		If Me.cmbDCD(Index).SelectedIndex = 0 Then Me.cmbDCD(Index).SelectedIndex = -1
		If Me.txtGapL(Index).Text = "" Then Me.txtGapL(Index).Text = Me.txtGapL(0).Text

		SetGapL()

		' Three rows starting at VSGap.Value are visible. When EditIndex falls outside them, the
		' bar scrolls. For example, EditIndex 7 with value 3 gives value 6 and screen index 2.
		' Otherwise, EditIndex 5 with value 4 gives index 2.
		If EditIndex < Me.VSGap.Value Or EditIndex > Me.VSGap.Value + 2 Then
			If EditIndex > 2 Then
				Index = 2
				Me.VSGap.Value = EditIndex - 1
			Else
				Me.VSGap.Value = 0
				Index = EditIndex + 1
			End If
		Else
			Index = EditIndex - Me.VSGap.Value + 1
		End If

		Call DispGapL()

		Me.txtGapL(Index).Focus()

		Exit Sub

	End Sub

	Private Sub cmbPno_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPno.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		' The list position is stored as is, so a cleared selection writes -1.
		tara(nara).PNo = cmbPno.SelectedIndex

	End Sub

	Private Sub cmbSGapIDL_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSGapIDL.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		Call DispGapL()

		' Focus moves to the second code combo so input can continue after the gap list is
		' redrawn.
		Me.cmbDCD(1).Focus()

	End Sub

	Private Sub cmbTGapIDL_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTGapIDL.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		Call DispGapL()

		Me.cmbDCD(1).Focus()

	End Sub

	Private Sub cmbVia_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbVia.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		' Only positions below nST_TBL map to a table code, and any other position stores 0.
		If Me.cmbVia.SelectedIndex >= 0 And Me.cmbVia.SelectedIndex < nST_TBL Then
			tara(nara).via = st_tbl(cmbVia.SelectedIndex).SCD
		Else
			tara(nara).via = 0
		End If

	End Sub

	Private Sub cmbWidth_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbWidth.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		On Error Resume Next

		If inh Then Exit Sub

		' WD_TBL(0, 0).DCD holds the number of widths, and entries start at column 1, so selection
		' k reads column k+1.
		If Me.cmbWidth.SelectedIndex >= 0 And Me.cmbWidth.SelectedIndex < WD_TBL(0, 0).DCD Then
			tara(nara).wdt = WD_TBL(0, Me.cmbWidth.SelectedIndex + 1).DCD
		Else
			tara(nara).wdt = 0
		End If

	End Sub

	Private Sub cmdAAdd_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAAdd.Click
		Dim i As Short

		DispSqr(1)

		' Area numbers are 1-based and ascending. The loop stops at the first missing number, or
		' leaves nara equal to notara when none is missing. For example, numbers 1, 2, 4 give nara
		' 2 and new number 3.
		For nara = 0 To notara - 1
			If tara(nara).NO > nara + 1 Then Exit For
		Next nara

		' The array must have room at index notara, because the shift loop below writes tara(i +
		' 1) starting from i = notara - 1.
		Call ReDim_UTILITY.DoReDim(True, tara, notara)

		For i = notara - 1 To nara Step -1
			tara(i + 1) = tara(i)
		Next i

		tara(nara).NO = nara + 1

		tara(nara).pt(0).x = 0 : tara(nara).pt(0).Y = 0
		tara(nara).pt(1).x = 0 : tara(nara).pt(1).Y = 0

		tara(nara).PNo = 0
		tara(nara).CL = 0
		tara(nara).wdt = 0
		tara(nara).via = 0
		tara(nara).fg = 1

		notara = notara + 1

		Me.updAno.Items.Clear()
		For i = notara - 1 To 0 Step -1
			Me.updAno.Items.Add(tara(i).NO.ToString())
		Next i

		' Going through -1 makes the new index a real change, even when it was already selected.
		Me.updAno.SelectedIndex = -1

		Me.updAno.SelectedIndex = Me.updAno.Items.Count - 1 - nara

		Me.lblAno.Text = notara

		DispAra(nara)

		DispSqr(2)

	End Sub

	Private Sub cmdADel_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdADel.Click

		Dim i As Short

		' The list is in reverse order, so the selected position is turned back into an array
		' index.
		nara = Me.updAno.Items.Count - 1 - Me.updAno.SelectedIndex
		If MsgBox(ResourcesGetString(7172) & tara(nara).NO & ResourcesGetString(7186), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, ResourcesGetString(7170)) = MsgBoxResult.No Then Exit Sub

		DispSqr(1)

		For i = nara + 1 To notara - 1
			tara(i - 1) = tara(i)
		Next i

		notara = notara - 1

		' Deleting the last entry moves the selection to the previous one. Deleting the only entry
		' leaves nara at -1, which is what DispAra receives.
		If nara >= notara Then nara = nara - 1

		If nara >= 0 Then
			Me.updAno.Items.RemoveAt(Me.updAno.SelectedIndex)
			Me.updAno.SelectedIndex = updAno.Items.Count - 1 - nara
		End If

		Me.lblAno.Text = notara

		DispAra(nara)

		DispSqr(2)

	End Sub

	Private Sub cmdAIni_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAIni.Click
		If MsgBox(ResourcesGetString(7187), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, ResourcesGetString(7170)) = MsgBoxResult.No Then Exit Sub

		DispSqr(1)

		' Only the count and current index are reset. DispAra then receives -1.
		notara = 0
		nara = -1

		Me.lblAno.Text = notara

		DispAra(nara)

	End Sub

	Private Sub cmdCAdd_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCAdd.Click
		Dim i As Short
		Dim kp As Short

		' Gap table numbers are 0-based. The first gap in the numbering becomes the insert
		' position, e.g. 0, 1, 3 give ngap 2.
		For ngap = 0 To notgap - 1
			If tgap(ngap).NO > ngap Then Exit For
		Next ngap

		Call ReDim_UTILITY.DoReDim(True, tgap, notgap)

		For i = notgap - 1 To ngap Step -1
			tgap(i + 1) = tgap(i)
		Next i

		' Entry 0 is the template. cmdCDel refuses to delete it, so it is always present here.
		kp = 0

		tgap(ngap).layer = tgap(kp).layer
		' Clone gives the new entry its own arrays, so later edits do not change the template.
		tgap(ngap).gap = CType(tgap(kp).gap.Clone, Single(,,))
		tgap(ngap).DCD = CType(tgap(kp).DCD.Clone, Short(,,))
		tgap(ngap).NO = ngap

		notgap = notgap + 1

		Me.updCno.Items.Clear()
		For i = notgap - 1 To 0 Step -1
			Me.updCno.Items.Add(tgap(i).NO.ToString())
		Next i

		' Position 0 in the reversed list is the last array entry, which is not always the new
		' one.
		Me.updCno.SelectedIndex = 0
		Me.updCno.Text = updCno.SelectedItem

		Me.lblCno.Text = notgap

		If gapid = 0 Then
			Call DispGap(-1)
		Else
			Call DispGapL()
		End If

		If FileLyoutModule.MENU_code = 173 Then
			CollectionUtility.AddUnique(Me.updACno.Items, tgap(ngap).NO.ToString(), 0)
		End If

	End Sub

	Private Sub cmdCDel_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCDel.Click
		Dim i As Short

		ngap = Me.updCno.Items.Count - 1 - Me.updCno.SelectedIndex

		Dim ttl_gno As String
		If FileLyoutModule.MENU_code = 173 Then
			ttl_gno = ResourcesGetString(7170)
		Else
			ttl_gno = ResourcesGetString(1837)
		End If
		' Entry 0 cannot be deleted, which also keeps at least one table after a deletion.
		If ngap = 0 Then
			MsgBox(ResourcesGetString(7184), MsgBoxStyle.OkOnly, ttl_gno) : Exit Sub
		End If
		If MsgBox(ResourcesGetString(7185) & tgap(ngap).NO & ResourcesGetString(7186), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, ttl_gno) = MsgBoxResult.No Then Exit Sub

		' The number is saved before the shift, because the shift overwrites tgap(ngap). It is
		' needed for the updACno lookup.
		ttl_gno = CStr(tgap(ngap).NO)

		For i = ngap + 1 To notgap - 1
			tgap(i - 1) = tgap(i)
		Next i


		Me.updCno.Items.RemoveAt(Me.updCno.SelectedIndex)

		If FileLyoutModule.MENU_code = 173 Then
			For i = 0 To updACno.Items.Count - 1
				If updACno.Items.Item(i).ToString() = ttl_gno Then
					Exit For
				End If
			Next i
			' If no matching text is found, i ends equal to Count and nothing is removed.
			If i < updACno.Items.Count Then updACno.Items.RemoveAt(i)
		End If

		notgap = notgap - 1

		' The array is shrunk to the new count, so its upper bound becomes notgap - 1.
		Call ReDim_UTILITY.DoReDim(tgap, notgap - 1, True)

		If ngap >= notgap Then ngap = ngap - 1

		Me.updCno.SelectedIndex = Me.updCno.Items.Count - 1 - ngap

		Me.lblCno.Text = notgap

		If gapid = 0 Then
			Call DispGap(-1)
		Else
			Call DispGapL()
		End If

	End Sub

	Private Sub cmdExec_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExec.Click
		Dim SetdrcsFlg As Boolean
		Dim ret As Integer
		Dim i As Integer
		Dim ol As Short
		Dim or_ As Short

		SetdrcsFlg = False
		' The answer is only recorded here and applied after the gap tables are saved.
		If CheckModify() = True Then
			If MsgBox(ResourcesGetString(7418), MsgBoxStyle.YesNo, ResourcesGetString(8250)) = MsgBoxResult.Yes Then
				SetdrcsFlg = True
			End If
		End If

		' The board file gap array is resized to the current count before each table is cloned
		' into it, so the saved data does not share arrays with tgap.
		Call DataSetLibrary.DataSet.ActiveBoardFile().Gap.GapReDim(notgap - 1, False)
		For i = 0 To notgap - 1
			FileLyoutModule.DRCG(i) = CType(tgap(i).Clone(), DRCGAP_MODULE.DRCGAP)
		Next i
		Call DataSetLibrary.DataSet.ActiveBoardFile().Gap.Save("")
		Call PickAll()
		Call MapAll()

		If SetdrcsFlg = True Then
			Call formDRC.ReflectGap()
		End If

		' Cancelling here still leaves the gap tables saved and remapped.
		If MsgBox(ResourcesGetString(8249) & " " & ResourcesGetString(4368), MsgBoxStyle.OkCancel, ResourcesGetString(7685)) <> MsgBoxResult.Ok Then Exit Sub

		Dim cp As Object = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' The routing rectangle is taken from the first TF_IX entry whose flag is 1.
		For i = 1 To 255
			If TF_IX(i).flg = 1 Then
				Exit For
			End If
		Next i
		DRCM.R(0) = TF_IX(i).x1
		DRCM.R(1) = TF_IX(i).Y1
		DRCM.R(2) = TF_IX(i).x2
		DRCM.R(3) = TF_IX(i).Y2

		' m gives the number of colour entries filled in c below.
		DRCM.m = 5
		DRCM.c(0) = clrChkINH(4)
		DRCM.c(1) = clrChkINH(0)
		DRCM.c(2) = clrChkINH(2)
		DRCM.c(3) = clrChkINH(6)
		DRCM.c(4) = clrChkINH(9)

		' The original Z numbers are kept so they can be restored after the conversion and swap
		' below.
		ol = AutoPara.RootHLay(0)
		or_ = AutoPara.RootVLay(0)
		AutoPara.RootHLay(0) = GetLayerNoFromZNo(AutoPara.RootHLay(0))
		AutoPara.RootVLay(0) = GetLayerNoFromZNo(AutoPara.RootVLay(0))

		Dim routChange As Boolean = False
		' The loop runs exactly twice: first with the converted layers, then with RootHLay and
		' RootVLay exchanged. PickAll and MapAll run after each pass.
		Do
			ret = DataSetLibrary.DataSet.Instance().CppFacade.CppAutoRoute(DRCM, DRCG(0).gap, DRCG(0).DCD, AutoPara)
			If ret >= 0 Then
				' When the routing result count exceeds the current capacity, the Tfdt store is
				' cleared and resized to that count.
				If ret > TFDT_max() Then
					Call DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Clear()
					Call DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ReDimDatas(False, ret)
				End If
				'端子間距離算出・面積ｶﾞｰﾄﾞエリア生成
				Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcSpcGetJ()
			End If

			Call PickAll()
			Call MapAll()

			If routChange Then Exit Do

			'層が逆のやり直し
			routChange = True
			Dim tmp As Short = AutoPara.RootHLay(0)
			AutoPara.RootHLay(0) = AutoPara.RootVLay(0)
			AutoPara.RootVLay(0) = tmp
		Loop

		If NET_DSP Then Call DispNet(0)
		REDRAW_LOCK_SW = 1  ' すべてwriteする為のみ
		Call DISP_TF_DT_CALL(3, 0)
		REDRAW_LOCK_SW = 0
		Call UNDO_Reset()
		TFDT_UPDATE_SW(Surface) = CShort(1)

		' Restoring both values undoes the Z-number conversion and the swap left by the second
		' pass.
		AutoPara.RootHLay(0) = ol
		AutoPara.RootVLay(0) = or_

		System.Windows.Forms.Cursor.Current = cp

		MsgBox(ResourcesGetString(5485), MsgBoxStyle.OkOnly, ResourcesGetString(8249))

	End Sub

	Private Sub cmdGap_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGap.Click

		' Xor 1 flips gapid between 0 and 1. A value of 0 shows the gap tables, and 1 shows the
		' gap list.
		gapid = gapid Xor 1

		If gapid = 0 Then
			Call DispGap(-1)
		Else
			Call DispGapL()
		End If

		Call DispGapID()

	End Sub

End Class
