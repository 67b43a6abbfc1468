' Handles the print form's drawing list, its preview clicks, closing, and converting old parameter
' files. Selecting a list row stores its 1-based position in TNO and the previous one in STNO; the
' mouse-up that follows can then swap those two rows and set UpFlg. Clicks on the preview, or on a
' drawing label passed on to it, are turned into coordinates for DispLayout. On close, UpFlg
' decides whether to ask about saving parameters or hole data, and the record type of the mode
' read from wx(10) decides which.
Imports Common
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage
Partial Public Class Print_Proc
	Inherits System.Windows.Forms.Form

#Region "図番リストのおまけ"
	Private Sub ZumenList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZumenList.MouseDown
		Dim i As Integer
		With ZumenList
			' Only a double click toggles a check mark, and only on the first selected row; single
			' clicks leave the check state alone.
			If e.Clicks <> 2 Then Exit Sub
			For i = 0 To .Items.Count - 1
				If .Items(i).Selected = True Then
					If .Items(i).Checked = True Then .Items(i).Checked = False Else .Items(i).Checked = True
					Exit For
				End If
			Next i
		End With
	End Sub

	Private Sub ZumenList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZumenList.MouseUp
		Dim zm_from, zm_to As Integer 'zm_from=移動元、zm_to=移動先
		Dim Tmp1, Tmp2 As ListViewItem
		' Events with nothing selected are ignored, so STNO is not updated by them.
		If CType(sender, System.Windows.Forms.ListView).SelectedItems.Count = 0 Then Exit Sub
		With ZumenList
			' STNO and TNO are 1-based positions set by SelectedIndexChanged; a swap needs two
			' different rows, a real previous row (STNO > 0) and ChenPr set.
			If (STNO <> TNO) And (STNO > 0) And ChenPr Then
				zm_from = STNO
				zm_to = TNO
				If zm_to < 0 Then Exit Sub
				Call Z_ListChenge(zm_from, zm_to)
				' Both branches put the larger 0-based index in zm_from and the smaller in zm_to.
				' For example STNO=5, TNO=2 gives zm_from=4, zm_to=1, and STNO=2, TNO=5 gives the
				' same pair.
				If STNO > TNO Then
					zm_to = TNO - 1
					zm_from = STNO - 1
				Else
					zm_to = STNO - 1
					zm_from = TNO - 1
				End If
				Tmp1 = .Items(zm_from)
				Tmp2 = .Items(zm_to)
				.SelectedItems.Clear()
				TNO = 0
				' The higher index is removed first so the lower index still points at the same
				' row; inserting at the lower index first then puts both rows back at swapped
				' positions.
				.Items.RemoveAt(zm_from)
				.Items.RemoveAt(zm_to)
				.Items.Insert(zm_to, Tmp1)
				.Items.Insert(zm_from, Tmp2)
				UpFlg = True
			End If
		End With
		' After a swap TNO is 0, so STNO becomes 0 and the next selection cannot swap again until
		' a fresh row is picked.
		STNO = TNO
	End Sub

	Private Sub ZumenList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZumenList.SelectedIndexChanged
		Dim i As Integer
		If CType(sender, System.Windows.Forms.ListView).SelectedItems.Count = 0 Then Exit Sub
		' The 1-based position indexes the WOFXY and WBAI arrays for the selected drawing.
		i = CType(sender, System.Windows.Forms.ListView).SelectedItems(0).Index + 1
		STNO = TNO
		TNO = CShort(i)
		LOFX.Text = CStr(WOFXY(0, i)) '滑り位置
		LOFY.Text = CStr(WOFXY(1, i))
		' The combo entry is found by matching WBAI times CommentFSize against the list values;
		' with no match, the raw WBAI value is shown as text instead.
		LBAICombo.SelectedIndex = DoubleList.Values.ToList.IndexOf(WBAI(i) * CommentFSize)
		If LBAICombo.SelectedIndex = -1 Then LBAICombo.Text = CStr(WBAI(i)) '文字高さ
		If Ly_out = False Then DispLayout()
	End Sub
#End Region

	Private Sub lblZumen_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		' Dividing by &H100000 turns the MouseButtons flag into a small button number, and the
		' call below multiplies it back.
		Dim Button As Short = CShort(eventArgs.Button \ &H100000)
		Dim Index As Short = CShort(CollectionUtility.GetSelectedIndex(eventSender, lblZumen))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		If (DD_Data_MODULE.wx(10) <> 8) And (DD_Data_MODULE.wx(10) <> 9) Then Exit Sub '加工データ
		' The click point is moved into picLayout coordinates using the position of lblZumen(1),
		' so the preview handles it like a direct click.
		Dim NewX As Single = lblZumen(1).Left - 3 + X
		Dim NewY As Single = lblZumen(1).Top - 50 + Y
		Call picLayout_MouseDown(3, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, NewX, NewY, 0))
	End Sub

	Private Sub picLayout_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picLayout.MouseDown
		Dim NBai As Single
		Dim ImageHeight, Devw, w, h As Single
		Dim Button As Short = CShort(eventArgs.Button \ &H100000)
		Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim wf() As Single
		ReDim wf(1)

		' In this mode a click stores two points: the raw pixel in index 0 and the same point
		' scaled to device size in index 1.
		If (DD_Data_MODULE.PayViewer And &H40) <> 0 AndAlso DD_Data_MODULE.wx(10) = 2 Then
			If PCK.Checked = False Then Exit Sub
			ImageHeight = Printer.GetDeviceCapsP(4)
			Devw = Printer.GetDeviceCapsP(6)
			' A zero device size would cause a division by zero below, so the click is dropped.
			If ImageHeight = 0 Or Devw = 0 Then Exit Sub
			If ImageHeight > Devw Then
				w = picLayout.ClientRectangle.Width - 100
				' h is the blank margin above the page, with the 100-pixel border taken off.
				' Example: ImageHeight=200, Devw=100, width 500 gives w=400 and h=100; a click at
				' (200,150) maps to (100,25).
				h = (w - w * Devw / ImageHeight) / 2
				HTblX2(1) = X * ImageHeight / w
				HTblY2(1) = (Y - h) * ImageHeight / w
			Else
				h = picLayout.ClientRectangle.Height - 100
				w = (h - h * ImageHeight / Devw) / 2
				HTblX2(1) = (X - w) * Devw / h
				HTblY2(1) = Y * Devw / h
			End If
			HTblX2(0) = X
			HTblY2(0) = Y
			'座標を保存
			PcolTbl(0).X(0) = HTblX2(0)
			PcolTbl(0).Y(0) = HTblY2(0)
			PcolTbl(0).X(1) = HTblX2(1)
			PcolTbl(0).Y(1) = HTblY2(1)
			DispLayout()
		Else
			If (DD_Data_MODULE.wx(10) <> 8) And (DD_Data_MODULE.wx(10) <> 9) Then Exit Sub '加工データ
			'2002/6/18
			If (((DD_Data_MODULE.wx(10) = 2) _
			Or (DD_Data_MODULE.wx(10) = 8) _
			Or (DD_Data_MODULE.wx(10) = 9)) = False) _
			Or (((DD_Data_MODULE.wx(10) = 8) Or (DD_Data_MODULE.wx(10) = 9)) _
			And (chkHPGL.Checked = False)) _
			Or (DD_Data_MODULE.wx(10) = 2) And (PutTarget.SelectedIndex = 0) Then
				ImageHeight = Printer.GetDeviceCapsP(4)
				Devw = Printer.GetDeviceCapsP(6)
			End If
			If ImageHeight = 0 Or Devw = 0 Then Exit Sub
			If ImageHeight > Devw Then
				w = picLayout.ClientRectangle.Width - 7
				h = w * Devw / ImageHeight
			Else
				h = picLayout.ClientRectangle.Height - 7
				w = h * ImageHeight / Devw
			End If
			' A stored scale of zero means none was set, so one is worked out from the drawing's
			' offsets.
			If WBAI(TNO) = 0.0# Then
				'図面を表示するのに適切かつ大きな倍率を求める
				NBai = 0.0#
				wf(0) = WOFXY(0, TNO)
				wf(1) = WOFXY(1, TNO)
				CalcScale(NBai, wf(0), wf(1), False)
			Else
				NBai = WBAI(TNO)
			End If
			' These local margins center the page in the preview; Me.LMgn and Me.TMgn are the
			' form's own margins in device units.
			Dim LMgn As Single = (picLayout.ClientRectangle.Width - w) / 2
			Dim TMgn As Single = (picLayout.ClientRectangle.Height - h) / 2
			HTblX = CStr(((X - LMgn) * ImageHeight / w - Me.LMgn) / NBai + SX1)
			' Y is flipped by subtracting from SY2, because screen Y grows downward and drawing Y
			' grows upward.
			HTblY = CStr(SY2 - ((Y - TMgn) * Devw / h - Me.TMgn) / NBai)
			XYset = 1
			Call DispLayout()
		End If
	End Sub

	Private Sub CMD_END_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_END.Click
		If UpFlg Then
			If DD_Data_MODULE.wx(10) = 2 Then 'メモリカードデータ
				' With PPACflg set, the form closes without asking and without saving.
				If PPACflg Then
					Me.Close()
					Exit Sub
				End If
				Dim mret As Integer = MsgBox(ResourcesGetString(3117) & ResourcesGetString(3581) & " " & ResourcesGetString(3023), MsgBoxStyle.YesNoCancel, ResourcesGetString(3035))
				If mret = MsgBoxResult.Yes Then
					Call ParaWrite(FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "PPR"), 0)
					If (DD_Data_MODULE.PayViewer And &H40) Then
						Dim fa As New FileAccessor
						Dim FNM As String
						' The old MNT file is always deleted, and a new one is written only when
						' PcolTbl(0) has points.
						FNM = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "MNT")
						FileUtility.FileDelete(FNM)
						If PcolTbl(0).col > 0 Then
							fa.PutAllData(FNM, PcolTbl)
						End If
					End If
				ElseIf mret = MsgBoxResult.Cancel Then
					' Cancel keeps the form open; No closes it without saving.
					Exit Sub
				End If
			ElseIf (DD_Data_MODULE.wx(10) = 8) Or (DD_Data_MODULE.wx(10) = 9) Then
				Dim mret As Integer = MsgBox(ResourcesGetString(6297) & ResourcesGetString(3581) & " " & ResourcesGetString(3023), MsgBoxStyle.YesNoCancel, ResourcesGetString(3035))
				If mret = MsgBoxResult.Yes Then
					Call ParaWrite(FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "HPR"), 1)
					With DataSetLibrary.DataSet.ActiveBoardFile.GridValues
						' Entry 0 of AnaR holds the hole count, and entries 1 up to that count
						' receive each hole's data.
						.AnaR(0) = HoleSetTbl(0).DCD
						For k As Integer = 1 To CInt(.AnaR(0))
							.AnaR(k) = HoleSetTbl(k).Size(0)
							.PartPoint(k) = DCD_to_BP(k)
							.TH_Flag(k) = HoleSetTbl(k).Thr
							.TH_From(k) = HoleSetTbl(k).ft(0)
							.TH_To(k) = HoleSetTbl(k).ft(1)
							.AnaR2(k) = HoleSetTbl(k).Size(1)
							.AnaT(k) = HoleSetTbl(k).Size(2)
						Next k
					End With
					DataSetLibrary.DataSet.ActiveBoardFile.GridValues.SaveAnazu(FileLyoutModule.B_FILE_NAME)
				ElseIf mret = MsgBoxResult.Cancel Then
					Exit Sub
				End If
			End If
		Else '# V3.03 ---------------->
			If DD_Data_MODULE.wx(10) = 2 Then 'メモリカードデータ
				'ボード面積を変更せずおわる場合の処理
				Dim mret As Integer = MsgBox(ResourcesGetString(3117) & ResourcesGetString(8008), MsgBoxStyle.OkCancel, ResourcesGetString(3035))
				If mret = MsgBoxResult.Cancel Then Exit Sub
			ElseIf (DD_Data_MODULE.wx(10) = 8) Or (DD_Data_MODULE.wx(10) = 9) Then
				'ボード面積を変更せずおわる場合の処理
				Dim mret As Integer = MsgBox(ResourcesGetString(6297) & ResourcesGetString(8008), MsgBoxStyle.OkCancel, ResourcesGetString(3035))
				If mret = MsgBoxResult.Cancel Then Exit Sub
			End If
		End If
		' Modes other than 2, 8 and 9 close here without any prompt.
		Me.Close()
	End Sub

	Private Function ParaCnv(ByVal FileName As String) As Integer ' ###290
		Dim da As String
		Dim rec As Integer
		Dim i As Integer
		Dim recNo As Integer
		Dim B_Data As PRI_REC_MODULE.PRI_REC
		Dim OB_Data As PRI_REC_MODULE.PRI_REC43
		ParaCnv = 0
		' A size that is an exact multiple of the new record length, including an empty file,
		' needs no change and returns 0.
		If (FileUtility.GetFileSize(FileName, -1) Mod Len(B_Data)) <> 0 Then
			If (FileUtility.GetFileSize(FileName, -1) Mod Len(OB_Data)) = 0 Then
				da = FileUtility.ChangeExtention(FileName, "_pp")
				' For example, a file of three old records is 3 × Len(OB_Data) bytes, so rec = 3
				' and records 1 to 3 are copied.
				rec = FileUtility.GetFileSize(FileName, -1) \ Len(OB_Data)
				Dim oldFileDA As New FileAccessor
				Dim newFileDA As New FileAccessor
				'データをコンバート
				For recNo = 1 To rec
					oldFileDA.Open(FileName)
					oldFileDA.GetData(OB_Data, recNo)
					B_Data.Initialize()
					B_Data.Name = OB_Data.Name
					B_Data.BAI = OB_Data.BAI
					B_Data.FLAG = OB_Data.FLAG
					B_Data.OFXY(0) = OB_Data.OFXY(0)
					B_Data.OFXY(1) = OB_Data.OFXY(1)
					For i = 0 To 255
						B_Data.S_ZOK(i) = OB_Data.S_ZOK(i)
					Next i
					For i = 0 To 255
						B_Data.ColSet(i) = OB_Data.ColSet(i)
					Next i
					' The old record has no layer name, so every converted record gets "0".
					B_Data.LayerName = "0"
					newFileDA.Open(da)
					newFileDA.PutData(B_Data, recNo)
				Next recNo
				oldFileDA.Close()
				newFileDA.Close()
				' The converted file replaces the original only after every record has been
				' written to the _pp file.
				FileUtility.FileDelete(FileName)
				Call FileUtility.RenameFile(da, FileName)
			Else
				' A size that fits neither record length returns -1 and the file is left
				' untouched.
				ParaCnv = -1
			End If
		End If
	End Function
End Class
