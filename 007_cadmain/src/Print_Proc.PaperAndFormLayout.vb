' Sets up the print dialog: it fills the paper and option combo boxes, shows and places the
' controls for the chosen print mode, works out drawing extents, and puts saved pad records back
' when the form closes. The extent routines share Sel_XY and use 9999999 or 99999 in x1 to mean
' nothing was found. CalcMinMax seeds that value, tries layers in a fixed order and falls back to
' MIN_MAX_SET(0). CalcMinMax_HAITI only widens whatever Sel_XY already holds. FormDesigner hides
' every control before showing the ones for its mode, so each call starts from a blank layout.
#Region "インポート"

Imports Common
Imports Common.ControlUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

#End Region

Partial Public Class Print_Proc
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#Region "プロパティ"

#End Region 
#End Region 
	
	'=============================================================
	'   ｸﾗｲｱﾝﾄ変数定義（Ｐｒｉｖａｔｅ）
	'=============================================================
	
	Private Sub UsePaper_DrawBox(Optional ByVal Initialize As Boolean = False, Optional ByVal Paper As String = "A4*", Optional ByVal Search As Boolean = False)
		'----------------------------------------------------------
		'   目的    :プリンタで使用する用紙をコンボボックスに
		'           :セットします。
		'   引数    :strInitialize = イニシャライズでの実行か
		'   解説    :ＯｐｅｎＦｉｌｅ時の印刷（データ）は作図機
		'           :用紙のとる為、プリンタの情報と異なる。よって
		'           :イニシャライズ時に用紙をコンボリスト表示し、
		'           :その他において、シリアライズで選択用紙をセーブ
		'           :し、選択選紙をコンボに表示するだけ。
		'----------------------------------------------------------
		
		Dim bFind As Boolean = False
		
		' The printer's current paper is read first so box(1) shows it even when the list is not
		' rebuilt. GetPaperSizes runs before PaperCollection is read below.
		SelectPaper = Printer.PaperSize
		box(1).Text = SelectPaper.PaperName
		GetPaperSizes()
		
		' Only on initialize is the list rebuilt and the printer's paper changed. Otherwise bFind
		' stays False, so with Search False the method calls itself once more with Search True,
		' and that call only re-reads the printer paper.
		If Initialize = True Then
			
			box(1).Items.Clear()
			
			For i As Integer = 0 To PaperCollection.Length - 1
				box(1).Items.Add(PaperCollection(i).PaperName)
			Next
			
			For i As Integer = 0 To PaperCollection.Length - 1
				' Paper is a Like pattern, so the default "A4*" matches any name starting with A4.
				' The first match in PaperCollection order wins and becomes the printer's paper.
				If PaperCollection(i).PaperName Like Paper Then
					SelectPaper = PaperCollection(i)
					Printer.PaperSize = SelectPaper
					box(1).Text = SelectPaper.PaperName
					bFind = True
					Exit For
				End If
			Next
			
		End If
		
		' When no name matched, the call is retried once with "A4*". Search True on the retry
		' stops further recursion, so if A4 is also missing the box keeps the printer's current
		' paper name.
		If Search = False And bFind = False Then UsePaper_DrawBox(Initialize, "A4*", True)
		
	End Sub
	'*******************************************************************************
	'　機能　　：MIN max 再計算
	'*******************************************************************************
	Public Sub CalcMinMax()
		Dim HoleLayer As Integer
		Dim BaseLayer As Integer
		Dim ShimLayer As Integer
		
		' In modes 2, 8 and 9 with Check1 ticked, the extents come straight from MIN_MAX_SET(0)
		' and the layer search is skipped.
		If (wx(10) = 2 Or wx(10) = 8 Or wx(10) = 9) And Check1.Checked = True Then
			MIN_MAX_SET(0)
			Exit Sub
		End If
		
		'取り敢えず、外形でMax/MInを求める
		HoleLayer = GetLayerNoFromZNoB(CType(24, Short))

		' 9999999 marks x1 as not yet found; the checks below treat 99999 the same way.
		Sel_XY.x1 = 9999999
		
		' Z number 24 is tried first. If its layer gives a real x1, the method returns here and
		' the -5 shift at the end is not applied.
		If HoleLayer <> 0 Then MIN_MAX_SET(HoleLayer)
		If Sel_XY.x1 <> 9999999 And Sel_XY.x1 <> 99999 Then Exit Sub
		
		BaseLayer = GetLayerNoFromZNoB(CType(1, Short))
		ShimLayer = GetLayerNoFromZNoB(CType(23, Short))
		
		' ShimLayer is tested as a number, so any nonzero layer number counts as present. Its
		' extents can make the base-layer step on the next line be skipped.
		If ShimLayer Then MIN_MAX_SET(ShimLayer)
		' The base layer (Z number 1) is used only when neither earlier layer gave a real x1.
		If BaseLayer <> 0 And (Sel_XY.x1 = 9999999 Or Sel_XY.x1 = 99999) Then MIN_MAX_SET(BaseLayer)
		
		' When no layer gave extents, MIN_MAX_SET(0) supplies them and the shift below is not
		' applied.
		If Sel_XY.x1 = 9999999 Or Sel_XY.x1 = 99999 Then
			MIN_MAX_SET(0)
		Else
			' All four coordinates drop by 5, which moves the box without changing its size:
			' x1=10, x2=100 becomes x1=5, x2=95.
			Sel_XY.x1 = Sel_XY.x1 - 5
			Sel_XY.y1 = Sel_XY.y1 - 5
			Sel_XY.x2 = Sel_XY.x2 - 5
			Sel_XY.y2 = Sel_XY.y2 - 5
		End If
	End Sub
	
	''' <summary>
	''' Widens Sel_XY to take in the points recorded under index entries 270 to 273. It never resets
	''' Sel_XY, so the caller's starting values stay unless a point lies outside them.
	''' </summary>
	Private Sub CalcMinMax_HAITI()
		Dim i As Short
		Dim j As Integer
		Dim x1, x2 As Single
		Dim y1, y2 As Single
		For i = 270 To 273
			' Only entries with flg 1 are walked, over records from SP up to but not including EP.
			If TF_IX(CInt(i)).flg = 1 Then
				j = TF_IX(CInt(i)).SP
				Do While j < TF_IX(CInt(i)).EP
					TFDT = TF_DT(j)
					If TFDT.flg = 1 Then
						If TFDT.IID <> 9 Then
							' Each point adds a 2-unit square around it: a point at (50, 20) pulls
							' the box out to at least (49, 19)–(51, 21).
							x1 = TFDT.R(0) - 1
							y1 = TFDT.R(1) - 1
							x2 = TFDT.R(0) + 1
							y2 = TFDT.R(1) + 1
							' Both corners of the square are compared against both the low and
							' high edges, so the box grows in whichever direction the point lies.
							If Sel_XY.x1 > x1 Then Sel_XY.x1 = x1
							If Sel_XY.x2 < x1 Then Sel_XY.x2 = x1
							If Sel_XY.x1 > x2 Then Sel_XY.x1 = x2
							If Sel_XY.x2 < x2 Then Sel_XY.x2 = x2
							If Sel_XY.y1 > y1 Then Sel_XY.y1 = y1
							If Sel_XY.y2 < y1 Then Sel_XY.y2 = y1
							If Sel_XY.y1 > y2 Then Sel_XY.y1 = y2
							If Sel_XY.y2 < y2 Then Sel_XY.y2 = y2
						Else
							' A record with IID 9 holds a record index in R(0). Because j is
							' incremented below, the walk continues from the record after that
							' index.
							j = TFDT.R(0)
						End If
					End If
					j = j + 1
				Loop 
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Fills the print-type, target and option combo boxes with localized texts. Each box is
	''' cleared first, so a repeat call adds no duplicates, and the order of the Add calls sets each
	''' entry's index.
	''' </summary>
	Private Sub InitializeString()
		
		' =============================================================
		'     部品面半田面の場合用プリント品種コンボ・目的選択コンボの設定
		' =============================================================
		' 基板用プリント品種選択
		PutTarget.Items.Clear()
		
		' 基板部品面
		PutTarget.Items.Add(ResourcesGetString(8809))
		' 基板部品面
		PutTarget.Items.Add(ResourcesGetString(8964))
		' 基板半田面
		PutTarget.Items.Add(ResourcesGetString(8810))
		' =============================================================
		'     部品面半田面の場合用プリント品種コンボの設定
		' =============================================================
		' プリント品種選択
		PartCombo.Items.Clear()
		' 実装
		PartCombo.Items.Add(ResourcesGetString(8514))
		' SMD部品
		PartCombo.Items.Add("SMD" + ResourcesGetString(6167))
		' シルク
		PartCombo.Items.Add(ResourcesGetString(9022))
		' =============================================================
		'     部品面半田面の場合用目的選択コンボの設定
		' =============================================================
		' 実装方法
		RatsuCombo.Items.Clear()
		' RatsuCombo, MirrorCombo, SenCombo and BuhinCombo all start with the same resource text
		' 1442.
		RatsuCombo.Items.Add(ResourcesGetString(1442))
		RatsuCombo.Items.Add(ResourcesGetString(10075))
		' ""反転"
		RatsuCombo.Items.Add(ResourcesGetString(10076))
		MirrorCombo.Items.Clear()
		MirrorCombo.Items.Add(ResourcesGetString(1442))
		' "反転"
		MirrorCombo.Items.Add(ResourcesGetString(10077))
		' ・線向き
		SenCombo.Items.Clear()
		SenCombo.Items.Add(ResourcesGetString(1442))
		SenCombo.Items.Add(ResourcesGetString(8113))
		SenCombo.Items.Add(ResourcesGetString(8114))
		' 部品番号表示する(デフォルト//)
		BuhinCombo.Items.Clear()
		BuhinCombo.Items.Add(ResourcesGetString(1442))
		BuhinCombo.Items.Add(ResourcesGetString(9858))
		BuhinCombo.Items.Add(ResourcesGetString(9859))
		' プレーンパターンのみ
		BuhinCombo.Items.Add(ResourcesGetString(2879))
	End Sub
	
	''' <summary>
	''' Shows and places the controls for print mode Index. Each case makes its own set visible,
	''' chains positions with AddMargin from earlier controls, and sizes the client area from the
	''' last placed control. Index 3, and any value without a case, leaves every control hidden.
	''' </summary>
	Private Sub FormDesigner(ByVal Index As Integer)
		
		For Each Ctrl As Control In Controls
			Ctrl.Visible = False
		Next
		
		' Waku_Only is unticked and hidden here; only mode 2 without a free license shows it
		' again. Check1 is shown only in modes 2, 8 and 9.
		Waku_Only.Checked = False
		Waku_Only.Visible = False
		Check1.Visible = False
		
		Select Case Index
			
			Case 0
				CMD_PRI.Visible = True
				CMD_END.Visible = True
				CMD_PRE.Visible = True
				' A viewer license adds chkCDis and chkComment. The boxes are then placed after
				' chkCDis instead of CMD_PRI.
				If License.IsViewer = True Then
					chkCDis.Visible = True
					chkComment.Visible = True
				End If
				_box_0.Visible = True
				_box_1.Visible = True
				_box_2.Visible = True
				
				''''''''Formの大きさ
				CMD_PRI.Location = AddMargin(Nothing, ControlUtility.MarginOption.CommandButton_MarginL, False)
				CMD_END.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_PRE.Location = AddMargin(CMD_END, ControlUtility.MarginOption.CommandButton_MarginM, False)
				If License.IsViewer Then
					chkCDis.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginS, False)
					chkComment.Location = AddMargin(chkCDis, ControlUtility.MarginOption.CommandButton_MarginM, False)
					_box_0.Location = AddMargin(chkCDis, ControlUtility.MarginOption.CommandButton_MarginS, False)
				Else
					_box_0.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginS, False)
				End If
				_box_1.Location = AddMargin(_box_0, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_2.Location = AddMargin(_box_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				
				ClientSize = New System.Drawing.Size(AddMargin(_box_2, ControlUtility.MarginOption.CommandButton_MarginL, False))
				
			Case 1
				CMD_PRI.Visible = True
				CMD_END.Visible = True
				CMD_PRE.Visible = True
				_box_0.Visible = True
				_box_1.Visible = True
				_box_2.Visible = True
				
				CMD_PRI.Location = AddMargin(Nothing, ControlUtility.MarginOption.CommandButton_MarginL, False)
				CMD_END.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_PRE.Location = AddMargin(CMD_END, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_0.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginS, False)
				_box_1.Location = AddMargin(_box_0, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_2.Location = AddMargin(_box_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				ClientSize = New System.Drawing.Size(AddMargin(_box_2, ControlUtility.MarginOption.CommandButton_MarginL, False))
				
			Case 2
				_CMD_L_S_0.Visible = True
				_CMD_L_S_1.Visible = True
				If License.IsViewer = True Then
					cmdDefault.Visible = True
				End If
				CMD_PRE.Visible = True
				CMD_COLOR.Visible = True
				
				CMD_PRI.Visible = True
				CMD_END.Visible = True
				PutTarget.Visible = True
				chkComment.Visible = True
				
				_box_0.Visible = True
				_box_1.Visible = True
				_box_2.Visible = True
				CheckPart_LND.Checked = False
				' Viewer licenses get chkCDis; other licenses get chkSuppress and CheckPart_LND.
				' The placement below follows the same split.
				If License.IsViewer = True Then
					chkCDis.Visible = True
					CheckPart_LND.Visible = False
				Else
					chkSuppress.Visible = True
					CheckPart_LND.Visible = True
				End If
				chkLayout.Visible = True
				ZumenList_FRM.Visible = True
				picLayout.Visible = True
				''''''''Formの大きさ
				_CMD_L_S_0.Location = AddMargin(Nothing, ControlUtility.MarginOption.CommandButton_MarginL, False)
				_CMD_L_S_1.Location = AddMargin(_CMD_L_S_0, ControlUtility.MarginOption.CommandButton_MarginM, True)
				If License.IsViewer Then
					cmdDefault.Location = AddMargin(_CMD_L_S_1, ControlUtility.MarginOption.CommandButton_MarginM, True)
					CMD_PRE.Location = AddMargin(cmdDefault, ControlUtility.MarginOption.CommandButton_MarginM, False)
				Else
					CMD_PRE.Location = AddMargin(_CMD_L_S_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				End If
				CMD_COLOR.Location = AddMargin(CMD_PRE, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_PRI.Location = AddMargin(CMD_COLOR, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_END.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginM, False)
				PutTarget.Location = AddMargin(_CMD_L_S_0, ControlUtility.MarginOption.CommandButton_MarginS, False)
				chkComment.Location = AddMargin(PutTarget, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_0.Location = AddMargin(chkComment, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_1.Location = AddMargin(_box_0, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_2.Location = AddMargin(_box_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				If License.IsViewer Then
					chkCDis.Location = AddMargin(chkComment, ControlUtility.MarginOption.CommandButton_MarginS, False)
					chkLayout.Location = AddMargin(chkCDis, ControlUtility.MarginOption.CommandButton_MarginM, False)
					ZumenList_FRM.Location = AddMargin(PutTarget, chkCDis, ControlUtility.MarginOption.CommandButton_MarginS, False)
				Else
					chkSuppress.Location = AddMargin(chkComment, ControlUtility.MarginOption.CommandButton_MarginS, False)
					chkLayout.Location = AddMargin(chkSuppress, ControlUtility.MarginOption.CommandButton_MarginM, False)
					ZumenList_FRM.Location = AddMargin(PutTarget, chkSuppress, ControlUtility.MarginOption.CommandButton_MarginS, False)
					CheckPart_LND.Location = AddMargin(chkLayout, ControlUtility.MarginOption.CommandButton_MarginM, False)
				End If
				picLayout.Location = AddMargin(ZumenList_FRM, ControlUtility.MarginOption.CommandButton_MarginM, False)
				
				ClientSize = New System.Drawing.Size(AddMargin(picLayout, ZumenList_FRM, ControlUtility.MarginOption.CommandButton_MarginL, False))
				If License.IsFree = False Then
					Waku_Only.Visible = True
				End If
				' Check1 sits at fixed offsets from ZumenList_FRM, just below OFBAI_Frm.
				Check1.Left = ZumenList_FRM.Left + 240
				Check1.Top = ZumenList_FRM.Top + OFBAI_Frm.Top + OFBAI_Frm.Height + 2
				Check1.Visible = True

			Case 3
			
			Case 8, 9
				_CMD_L_S_0.Visible = True
				_CMD_L_S_1.Visible = True
				If License.IsViewer = True Then
					cmdDefault.Visible = True
				End If
				CMD_PRE.Visible = True
				CMD_COLOR.Visible = True
				CMD_PRI.Visible = True
				CMD_END.Visible = True
				_box_0.Visible = True
				_box_1.Visible = True
				_box_2.Visible = True
				chkComment.Visible = True
				chkHPGL.Visible = True
				' The hole-related controls are shown only for mode 8 but are placed in both
				' modes, so the layout and form size match for 8 and 9.
				If wx(10) = 8 Then
					ThrueFrm.Visible = True
					HOLE_Pname.Visible = True
					MK0.Visible = True
				End If
				PRIPARA.Visible = True
				picLayout.Visible = True
				lblHTbl.Visible = True
				cmbHTbl.Visible = True
				_CMD_L_S_0.Location = AddMargin(Nothing, ControlUtility.MarginOption.CommandButton_MarginL, False)
				_CMD_L_S_1.Location = AddMargin(_CMD_L_S_0, ControlUtility.MarginOption.CommandButton_MarginM, True)
				CMD_PRE.Location = AddMargin(_CMD_L_S_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				If License.IsViewer Then
					cmdDefault.Location = AddMargin(CMD_END, ControlUtility.MarginOption.CommandButton_MarginM, True)
				End If
				CMD_COLOR.Location = AddMargin(CMD_PRE, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_PRI.Location = AddMargin(CMD_COLOR, ControlUtility.MarginOption.CommandButton_MarginM, False)
				CMD_END.Location = AddMargin(CMD_PRI, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_0.Location = AddMargin(_CMD_L_S_0, ControlUtility.MarginOption.CommandButton_MarginS, False)
				_box_1.Location = AddMargin(_box_0, ControlUtility.MarginOption.CommandButton_MarginM, False)
				_box_2.Location = AddMargin(_box_1, ControlUtility.MarginOption.CommandButton_MarginM, False)
				chkComment.Location = AddMargin(_box_2, ControlUtility.MarginOption.CommandButton_MarginM, False)
				chkHPGL.Location = AddMargin(chkComment, ControlUtility.MarginOption.CommandButton_MarginM, False)
				HOLE_Pname.Location = AddMargin(_box_0, ControlUtility.MarginOption.CommandButton_MarginS, False)
				ThrueFrm.Location = AddMargin(HOLE_Pname, ControlUtility.MarginOption.CommandButton_MarginS, False)
				lblHTbl.Location = AddMargin(ThrueFrm, ControlUtility.MarginOption.CommandButton_MarginM, False)
				cmbHTbl.Location = AddMargin(lblHTbl, ControlUtility.MarginOption.CommandButton_MarginS, False)
				PRIPARA.Location = AddMargin(ThrueFrm, ControlUtility.MarginOption.CommandButton_MarginS, False)
				AnaDisp.Visible = True
				picLayout.Location = AddMargin(PRIPARA, HOLE_Pname, ControlUtility.MarginOption.CommandButton_MarginL, False)
				' picLayout is stretched from its top down to PRIPARA's bottom and then made
				' square.
				picLayout.Height = SizeCreate(picLayout.Top, PRIPARA.Bottom)
				picLayout.Width = picLayout.Height
				MK0.Location = AddMargin(picLayout, ControlUtility.MarginOption.CommandButton_MarginM, False)
				' Only Left is overwritten, so the label and combo keep the Top set above while
				' their right edges line up with PRIPARA's.
				lblHTbl.Left = PRIPARA.Right - lblHTbl.Width
				cmbHTbl.Left = PRIPARA.Right - cmbHTbl.Width
				ClientSize = New System.Drawing.Size(AddMargin(MK0, ControlUtility.MarginOption.CommandButton_MarginL, False))
				Check1.Top = PRIPARA.Top + 170
				Check1.Left = PRIPARA.Left + 198
				Check1.Visible = True
		End Select

	End Sub

	''' <summary>
	''' On closing, clears LayerTotalList and, when test pads were active and records were saved,
	''' copies the saved records back into the active board file before disposing the form.
	''' </summary>
	Private Sub Print_Proc_Test_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		LayerTotalList.Clear()

		' "Not SV_TF_DT Is Nothing" is a Boolean that becomes -1 or 0 in the bitwise And. The test
		' therefore passes only when TEST_PAD_FLG is nonzero and SV_TF_DT exists: 1 And -1 = 1.
		If (TEST_PAD_FLG And (Not SV_TF_DT Is Nothing)) <> 0 Then
			Dim i As Long = 0

			With TF_IX(0)
				' Records 0 to EP-1 of the first index entry are written back one by one.
				' DirectCast throws if the active board file is not a BaseFile.
				For i = 0 To .EP - 1
					DirectCast(DataSetLibrary.DataSet.ActiveBoardFile, BaseFile).Tfdt.SetAt(CInt(i), SV_TF_DT(i))
				Next
			End With

			' ReDim releases the saved records but leaves a one-element array, not Nothing.
			ReDim SV_TF_DT(0)
		End If

		Me.Dispose()
	End Sub
	
End Class
