' Runs the NCIN dialog in one of two modes, chosen at load by wx(10). In conversion mode, the
' execute button reads the typ 2 records of a chosen layer and gives each distinct DCD a new stack
' number, starting at Txt3. It writes those stack entries, copies the records into layer 272 with
' their new codes, then registers a hole layer and redraws. In NC input mode, load restores
' parameters from NCIN.prm (or defaults) and a pending file from LOOP_NC.TXT, and Lb1 picks a new
' file. Closing the form reopens Mount_In while NC_count is positive. The execute path and
' Set_ToolT both use the shared TL and Tmax as a code table, so each resets TL before or after
' use.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class NCIN
	Inherits System.Windows.Forms.Form

	Private Sub Cmd4_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd4_0.Click, Cmd4_1.Click
		Dim index As Short = CollectionUtility.GetSelectedIndex(eventSender, Cmd4)
		Dim cc As Short = index
		Dim NID As Integer
		Dim PTP As Single
		Dim Fflg As Boolean
		Dim Sc As Single
		Dim N, K, i, J, ky As Integer
		Dim KNK As Integer
		Dim InpNo As Long
		Dim DT_INDEX As Long
		Dim Ktsub As Integer
		Dim DT As TFIndex
		'UPGRADE_WARNING: Dim PB の初期化をオブジェクトに設定することは 1 で処理されます: 詳細については 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		'UPGRADE_WARNING: Variable PB が型初期化中に初期化されない場合、実行時例外が発生しています。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C429C3A5-5D47-4CD9-8F51-74A1616405DC"' をクリックしてください。
		Dim PB As Structures_MODULE.PUB1
		Dim STS As S_TBL_MODULE.S_TBL

		On Error GoTo ERR_Renamed
		' Only button index 0 executes; any other Cmd4 button closes the dialog without changing
		' data.
		If cc <> 0 Then Me.Close() : Exit Sub

		Dim s As String
		Dim X As Integer

		' Laynm entries are built in NCIN_Load as "number: name", so the digits before the first
		' colon are the layer number; a colon in position 1, or no colon, means no usable layer
		' was chosen.
		s = Trim(Laynm.Text)
		X = InStr(1, s, ":")
		If X < 2 Then
			MsgBox(UpgradeUtility.ResourcesGetString(3608), , UpgradeUtility.ResourcesGetString(7228)) : Exit Sub
		End If
		s = VB.Left(s, X - 1)
		NID = Val(s)
		DT = TF_IX(NID)
		PTP = DT.SP
		' Equal start and end pointers mean the source layer holds no records to convert.
		If PTP = TF_IX(NID).EP Then MsgBox(UpgradeUtility.ResourcesGetString(8536), , UpgradeUtility.ResourcesGetString(7228)) : Exit Sub
		If FromTo_Check2() Then Exit Sub
		InpNo = Val(Txt3.Text)
		' The first new stack number may not fall below ST_Max, which NCIN_Load computes as one
		' past the number of the last stack entry.
		If InpNo < ST_Max Then
			MsgBox(UpgradeUtility.ResourcesGetString(8538) & Str(ST_Max) & UpgradeUtility.ResourcesGetString(8539), , UpgradeUtility.ResourcesGetString(7228)) : Txt3.Focus() : Exit Sub
		End If

		If MsgBox(UpgradeUtility.ResourcesGetString(4371), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5358)) = MsgBoxResult.No Then Exit Sub

		'ホールﾃﾞｰﾀが含まれていないﾚｲﾔｰ・拠点の指定があれば確認
		ky = 0
		' Only the two end layers of the From-To range are tested. Exit For leaves just the inner
		' loop, so ky stays 1 once any Pcnv entry for that layer has L_ZOK between 61 and 119 and
		' PNo below 121.
		For K = FR_TO(0) To FR_TO(1)
			If K = FR_TO(0) Or K = FR_TO(1) Then
				With PL_TBL(K)
					If .P_ZOK = 2 Then
						For i = 1 To Pcnv(0).PNo
							If K = Pcnv(i).PNo And (Pcnv(i).L_ZOK > 30 And Pcnv(i).L_ZOK < 120) Then
								If Pcnv(i).L_ZOK > 60 And Pcnv(i).PNo < 121 Then
									ky = 1 : Exit For
								End If
							End If
						Next i
					End If
				End With
			End If
		Next K
		If ky Then
			If MsgBox(UpgradeUtility.ResourcesGetString(7708), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
		End If


		' When checked, each source record copied in the second pass has its flg set to 0
		' afterwards.
		Fflg = Check1.Checked

		' First pass: collects into TL the distinct DCD values of live typ 2 records in the layer,
		' in first-seen order.
		ReDim TL(0) : Tmax = 0
		DT = TF_IX(NID)
		'UPGRADE_WARNING: Couldn't resolve default property of object DT.SP. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		DT_INDEX = DT.SP
		Do While DT_INDEX < TF_IX(NID).EP
			If TF_DT(DT_INDEX).flg = 0 Then GoTo SK_CONT
			With TF_DT(DT_INDEX)
				' An IID 9 record holds in R(0) the index to continue from, so the loop jumps
				' there and skips the +1 step.
				If .IID <> 9 Then
					If TF_DT(DT_INDEX).typ = 2 Then
						' Linear duplicate check; a code already in TL skips the append.
						For K = 0 To Tmax - 1
							'UPGRADE_WARNING: Couldn't resolve default property of object TF_DT(DT_INDEX).DCD. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							If TL(K).DC = TF_DT(DT_INDEX).DCD Then GoTo SK_CONT2
						Next K
						ReDim Preserve TL(Tmax)
						'UPGRADE_WARNING: Couldn't resolve default property of object TF_DT().DCD. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						TL(Tmax).DC = TF_DT(DT_INDEX).DCD
						Tmax = Tmax + 1
					End If
				Else
					''''''''''''''''''''''''''''''''''''''
					DT_INDEX = TF_DT(DT_INDEX).R(0)
					Continue Do
					''''''''''''''''''''''''''''''''''''''
				End If
			End With
SK_CONT2:

SK_CONT:
			DT_INDEX = DT_INDEX + 1
		Loop
		' No typ 2 record in the layer means there is nothing to convert.
		If Tmax = 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(8537), , UpgradeUtility.ResourcesGetString(7228)) : Exit Sub
		End If
		' Tmax now holds the last index of TL rather than the count.
		Tmax = Tmax - 1
		KNK = Val(Txt3.Text)
		'UPGRADE_WARNING: Couldn't resolve default property of object ST_TABL(0).SCD. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Dim NSD As Integer
		NSD = ST_TABL(0).SCD
		' Each code gets the next stack slot after ST_TABL(0).SCD and the next number from Txt3.
		' Example: with SCD 10, Txt3 25 and codes A and B, slots 11 and 12 get SCD 25 and 26,
		' TL(0).CNT=25, TL(1).CNT=26, and SetSCD(0, 12) records 12 as the new last slot.
		For N = 0 To Tmax
			J = J + 1
			NSD = NSD + 1
			DataSetLibrary.DataSet.ActiveBoardFile().Stack.ReDimDatas(True, NSD)
			'-----------------------
			'UPGRADE_WARNING: Couldn't resolve default property of object STS. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			STS = Nothing
			' DC(0) to DC(6) are zeroed and only DC(7) carries the original code; NTH is always 1.
			For i = 0 To 6
				STS.DC(i) = 0
			Next i
			'UPGRADE_WARNING: Couldn't resolve default property of object TL().DC. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			STS.DC(7) = TL(N).DC
			STS.SCD = KNK
			STS.NTH = 1
			DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetAt(NSD, STS)
			TL(N).CNT = KNK
			KNK = KNK + 1
		Next N
		'UPGRADE_WARNING: Couldn't resolve default property of object ST_TABL(0).SCD. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetSCD(0, NSD)




		' TFDT is the template for every record appended to layer 272; only DCD and R(0), R(1)
		' change per record in the second pass.
		With TFDT
			.flg = 1
			.IID = 8
			.L = 272
			.RID = 1
			.typ = 13
			.SGN = 0
			.HZOK = 0
			.Lzok = 0
			.GNO = 0
			.POJ = 0 : .psg = 0
			For N = 0 To 6
				.R(N) = 0
			Next N
			.R(7) = -1
		End With

		' PB carries the From and To layers in L(0) and L(1), and one value per layer in L(N+1).
		' Layers with P_ZOK other than 2 get 3. Otherwise the first Pcnv entry with L_ZOK 31 to
		' 119 decides: 2 if L_ZOK is above 60 and PNo below 121, else 3. With no such entry, the
		' value read by GETFIELD_TFDT stays.
		Declare_Nclstd.GETFIELD_TFDT(TFDT, PB)
		PB.L(0) = FR_TO(0)
		PB.L(1) = FR_TO(1)
		For N = FR_TO(0) To FR_TO(1)
			With PL_TBL(N)
				If .P_ZOK <> 2 Then
					PB.L(N + 1) = 3
				Else
					For i = 1 To Pcnv(0).PNo
						If N = Pcnv(i).PNo And (Pcnv(i).L_ZOK > 30 And Pcnv(i).L_ZOK < 120) Then
							If Pcnv(i).L_ZOK > 60 And Pcnv(i).PNo < 121 Then
								PB.L(N + 1) = 2
							Else
								PB.L(N + 1) = 3
							End If
							Exit For
						End If
					Next i
				End If
			End With
		Next N
		Declare_Nclstd.PUTFIELD_TFDT(TFDT, PB)
		J = 0
		DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(272)
		' Opt_1 empties layer 272 first by setting its end pointer back to its start and its count
		' to 0, so new records replace rather than follow the old ones.
		If Opt_1.Checked = True Then DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(272, TF_IX(272).SP, 0, 0)

		' Sc and N are the append position and record count for layer 272; they are passed to
		' TFDT_set and written back with SetEP_CNT after the loop.
		Sc = TF_IX(272).EP
		N = TF_IX(272).CNT
		'UPGRADE_WARNING: Couldn't resolve default property of object TF_IX().SP. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object TF_IX().EP. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		DT_INDEX = TF_IX(NID).SP
		' Second pass walks the same records as the first, with the same IID 9 jumps.
		Do While DT_INDEX < TF_IX(NID).EP
			Select Case TF_DT(DT_INDEX).flg
				Case 0
				Case Else
					Select Case TF_DT(DT_INDEX).IID
						Case 9
							'UPGRADE_WARNING: Couldn't resolve default property of object TF_DT(DT_INDEX).R(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							DT_INDEX = TF_DT(DT_INDEX).R(0)
							Continue Do
						Case Else
							'-------------------------
							Select Case TF_DT(DT_INDEX).typ
								Case 2
									' Every DCD seen here was collected in the first pass, so a
									' match is found and DCD becomes the new stack number.
									For K = 0 To Tmax
										'UPGRADE_WARNING: Couldn't resolve default property of object TF_DT(DT_INDEX).DCD. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										'UPGRADE_WARNING: Couldn't resolve default property of object TL().DC. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
										If TL(K).DC = TF_DT(DT_INDEX).DCD Then
											'UPGRADE_WARNING: Couldn't resolve default property of object TL().CNT. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
											TFDT.DCD = TL(K).CNT
											Exit For
										End If
									Next K
									TFDT.R(0) = TF_DT(DT_INDEX).R(0)
									TFDT.R(1) = TF_DT(DT_INDEX).R(1)
									TFDT_set(Sc, N, 0)
									J = J + 1
									' J counts copied records for the closing summary.
									If Fflg Then
										DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(DT_INDEX, 0)
									End If
							End Select
					End Select
			End Select
			DT_INDEX = DT_INDEX + 1
		Loop

		' The new list item shows the index of the hole layer just added, found as the count minus
		' 1.
		DD_Data_MODULE.LayerDatas.Add(New DataSetLibrary.FilePackage.HoleData("Hole " & CStr(FR_TO(0)) & "-" & CStr(FR_TO(1)), FR_TO(0), FR_TO(1)))

		MIRACLE_1.LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {CStr(DD_Data_MODULE.LayerDatas.Count - 1), "0", "Color"}))
		If MIRACLE_1._lay_lay.Checked = True Then
			MIRACLE_1.LL_to_LayerMode()
		End If
		'-----------------------

		DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(272, Sc, N, 0)
		' PickAll, MapAll and DISP_TF_DT_CALL rebuild and redraw the view after layer 272 is
		' updated.
		Ktsub = PickAll()
		Call MapAll()
		N = 1
		DISP_TF_DT_CALL(N, 0)
		' The summary shows the number range used. In the example above it reads "25 - 26", since
		' KNK ends one past the last number.
		MsgBox(Txt3.Text & " - " & Str(KNK - 1) & UpgradeUtility.ResourcesGetString(8543) & " " & Str(J) & UpgradeUtility.ResourcesGetString(7833), , UpgradeUtility.ResourcesGetString(5360))
		ReDim TL(0)
		Me.Close() : Exit Sub

ERR_Renamed:
		' Resume Next continues with the statement after the failing one, so later steps still run
		' after a reported error.
		MsgBox(ErrorToString(), , "Cmd4 EXECUTE Error") : Resume Next
	End Sub

	Private Sub NCIN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Retrycnt As Byte
		Dim NXM, num As Short
		InitializeButtons()

		On Error GoTo ERR_Renamed

		Call NCIN_InitString()
		Call Common_Module.SetCharset(Me)
		NXM = 0

		' A nonzero wx(10) selects conversion mode; otherwise the form runs as the NC input
		' dialog.
		If wx(10) <> 0 Then
			F3.Top = 0 : F3.Left = 0 : F3.Visible = True : Me.Width = F3.Width + 5 : Me.Height = F3.Height + 30
			Me.Text = UpgradeUtility.ResourcesGetString(8535)
			Laynm.Items.Clear()
			Laynm.Text = ""
			Dim tmp As String
			For NXM = 1 To 255
				' Layers 1 to 255 with a nonzero flg are listed. BoardType 0 looks up names by
				' LAY_Zno, any other type by LayerZoku, and the active layer ACT_SOU_NO is
				' preselected.
				If TF_IX(NXM).flg <> 0 Then
					If Viewer_Datas.BoardType = 0 Then
						tmp = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(FILE_LYOUT.LAY_Zno(NXM))
					Else
						tmp = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(FILE_LYOUT.LayerZoku(NXM))
					End If
					tmp = Trim(Str(NXM)) & ": " & tmp
					Laynm.Items.Add(Trim(tmp))
					If NXM = ACT_SOU_NO Then
						Laynm.Text = tmp
					End If
				End If
			Next NXM

			Txt2_0.Text = "1"
			Txt2_1.Text = Trim(Str(PL_TBL(0).PNo - 1))
			' ST_TABL(0).SCD holds the index of the last stack entry, the same value the execute
			' button sets with SetSCD. Example: index 10 whose SCD is 24 gives ST_Max 25.
			Me.ST_Max = ST_TABL(ST_TABL(0).SCD).SCD + 1
			Txt3.Text = Trim(Str(ST_Max))
			Lb2_2.Text = Trim(Str(ST_Max)) & UpgradeUtility.ResourcesGetString(8539)
		Else
			Me.Text = UpgradeUtility.ResourcesGetString(7702)
			F3.Visible = False
			Me.Width = F0.Width + 8
			Me.Height = F0.Height + F1.Height + 28
			Dim dx As Short
			dx = VB6.TwipsPerPixelX

			' Centres the form on the primary screen using the size set above.
			Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
			Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
			box(0).Items.Add((" 2"))
			box(0).Items.Add((" 3"))
			box(0).Items.Add((" 4"))
			box(0).Items.Add((" 5"))
			box(1).Items.Add((" 1"))
			box(1).Items.Add((" 2"))
			box(1).Items.Add((" 3"))
			box(1).Items.Add((" 4"))
			box(1).Items.Add((" 5"))
			box(1).Items.Add((" 6"))
			box(2).Items.Add((UpgradeUtility.ResourcesGetString(1561)))
			box(2).Items.Add((" M05"))
			' NXM=1 marks the NCIN.prm read. If that raises error 53, the error handler clears NXM
			' and continues.
			NXM = 1
			Dim NPFILE As String
			Dim FFF As Integer

			NPFILE = PathUtility.SYS_DIR & "NCIN.prm"
			FFF = FileUtility.GetFileSize(NPFILE, -1)
			FILE_LYOUT.NP.Initialize()
			' A parameter file larger than 100 bytes is loaded into NP; otherwise NP gets fixed
			' defaults.
			If NXM = 1 And FFF > 100 Then
				NXM = 0
				Dim FA As New FileAccessor
				FA.GetAllData(NPFILE, FILE_LYOUT.NP)
			Else
				FILE_LYOUT.NP.T = 0
				FILE_LYOUT.NP.ZA = 0
				FILE_LYOUT.NP.ZERO = 0
				FILE_LYOUT.NP.KETA(0) = 4
				FILE_LYOUT.NP.KETA(1) = 2
				FILE_LYOUT.NP.FMT = 0
				FILE_LYOUT.NP.EOB = "*"
				FILE_LYOUT.NP.SC(0) = 1
				FILE_LYOUT.NP.SC(1) = 1
				FILE_LYOUT.NP.OF_Renamed(0) = 0
				FILE_LYOUT.NP.OF_Renamed(1) = 0
				FILE_LYOUT.NP.LB(0) = ""
				FILE_LYOUT.NP.LB(1) = ""
				FILE_LYOUT.NP.XY = 1
				For num = 0 To 19
					FILE_LYOUT.NP.DUMY(num) = 0
				Next num
			End If


			F0.Left = 0 : F0.Top = 0
			F1.Left = 0 : F1.Top = F0.Height

			F2.Left = 0 : F2.Top = 0
			Call ParaDisp()

			Tsiz = 5000
			Tflg = 0
			DISP_MAX = 0 : DISP_TOP = 0
			For num = 1 To 10
				PP(num) = 0
			Next num
			For num = 1 To 100
				S_NO(num) = 0
				S_FIL(num) = "" : S_SW(num) = 0
			Next num
			Retrycnt = 0 : Lb1.Text = "" : fname = "" : F0.Top = 0 : F0.Left = 0
			Cmd0.Enabled = False
			Txt1(0).Text = "1"
			Txt1(1).Text = Trim(Str(PL_TBL(0).PNo - 1))
			''''''''''''''''''''''''''''''''''''''''''''''''''''''``
			FILE_PASS(FIL_PATH)
			''''''''''''''''''''''''''''''''''''''''''''''''''''''``
			Dim FN As String
			' In LOOP_NC.TXT the first line gives NC_count. A second line starting with "1,"
			' carries the path of an NC file to reuse, which becomes fname and enables Cmd0.
			FN = PathUtility.TEMP_DIR & "LOOP_NC.TXT"
			If FileUtility.GetFileExists(FN) Then
				Dim s() As String
				s = FileUtility.ReportALReader(FN)
				NC_count = s(0)
				Dim LineStr As String = s(1)
				'・・・・・・・ ＰＣへ入力中の表示 ・・・・・・・・
				If VB.Left(LineStr, 2) = "1," Then
					LineStr = VB.Right(LineStr, Len(LineStr) - 2)
					fname = Trim(LineStr)
					ToolTip1.SetToolTip(Lb1, LineStr)
					Lb1.Text = LineStr
					Cmd0.Enabled = True
				End If
			Else
				NC_count = 0
			End If
		End If
		Exit Sub

ERR_Renamed:
		If NXM = 1 And Err.Number = 53 Then
			NXM = 0 : Resume Next
		End If
		' Errors 424 and 53 are passed over; anything else is shown with its number before loading
		' continues.
		If Err.Number = 424 Or Err.Number = 53 Then Resume Next
		If Retrycnt = 3 And Err.Number = 75 Then Retrycnt = 0 : Resume Next
		MsgBox(Err.Number & ErrorToString(), , "NCIN Form Load ERROR") : Resume Next
	End Sub

	Private Sub NCIN_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
		' Integer division maps MouseButtons.Left (&H100000) to 1 and Right to 2, and Keys.Shift,
		' Control and Alt to 1, 2 and 4.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = Control.ModifierKeys \ &H10000
	End Sub

	Private Sub NCIN_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' buf is cut back to one element when the form closes.
		ReDim buf(0)
		' A positive NC_count left by LOOP_NC.TXT selects menu code 64 and reopens Mount_In.
		If NC_count > 0 Then
			MENU_code = 64
			MENU_NAME_DISP()
			WindowShow(Mount_In, Nothing)
		End If
	End Sub

	Private Sub Lb1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb1.Click
		Dim Temp_Save_dir As String

		On Error GoTo ERR_Renamed

		Dim Dialog As New Common.DialogUtility.OpenFileDialogEX
		Dialog.DefaultExt = "NC"
		Dialog.FileName = ""
		Dialog.CheckFileExists = True
		Dialog.CheckPathExists = True
		Dialog.Filter = "全てのファイル|*.*| *.NC|*.NC| *.DRL|*.DRL"
		Dialog.InitialDirectory = FIL_PATH(0)
		Dialog.Title = "ＮＣ・入力ファイルの指定"
		If Dialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Dialog.FileName = "" : Exit Sub

		If Len(Dialog.FileName) = 0 Then Exit Sub
		' FileLen gives the file size in Bufend; a zero size stops here with a message.
		Bufend = FileLen(Dialog.FileName)
		If Bufend = 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(7700), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If

		Temp_Save_dir = Dialog.FileName
		fname = Trim(Temp_Save_dir)
		ToolTip1.SetToolTip(Lb1, Temp_Save_dir)
		Lb1.Text = Temp_Save_dir
		Cmd0.Enabled = True
		' Choosing a file by hand deletes LOOP_NC.TXT and zeroes NC_count, so closing the form
		' will not reopen Mount_In.
		FileUtility.FileDelete(PathUtility.TEMP_DIR & "LOOP_NC.TXT")
		NC_count = 0
		Exit Sub

ERR_Renamed:
		' For errors 53 and 76, Bufend is set to 0 so the resumed code reaches the empty-file
		' message. Error 32755 is handled like a cancel.
		If Err.Number = 53 Or Err.Number = 76 Then Bufend = 0 : Resume Next
		If Err.Number = 32755 Then
			Dialog.FileName = "" : Exit Sub
		End If
		MsgBox(ErrorToString(), , UpgradeUtility.ResourcesGetString(1562))
	End Sub

	Private Sub Set_ToolT()
		Dim s As Integer
		Dim i, j As Integer
		Dim ZZ1 As Single
		Dim T As Integer

		' Set_ToolT rebuilds TL from NW(0 to Max-1) as runs of consecutive records with equal SZ
		' and t. The sentinels 9999 and 999 make the first record start a run.
		j = 0 : ReDim TL(0)
		ZZ1 = 9999 : T = 999

		Tflg = 0
		For i = 0 To 14
			L1(i).Text = ""
			L2(i).Text = ""
			Tx1(i).Text = ""
		Next i
		' Example: NW of (0.8,1), (0.8,1), (1.0,2) gives TL(0)={1, 0.8, CNT 2} and TL(1)={2, 1.0,
		' CNT 1}, so Tmax is 1 and the total is 3.
		For i = 0 To Max - 1
			If NW(i).SZ <> ZZ1 Or NW(i).t <> T Then
				ZZ1 = NW(i).SZ : T = NW(i).t
				ReDim Preserve TL(s)
				TL(s).t = NW(i).t : TL(s).SZ = ZZ1
				' Only the first 15 runs have label rows. Their counts are still unknown here and
				' are filled by the loop after Tmax is set.
				If s < 15 Then
					L1(s).Text = Str(TL(s).t)
					L2(s).Text = Str(TL(s).CNT)
					Tx1(s).Text = VB6.Format(ZZ1, "0.0##")
				End If
				' A new run closes the count of the previous one; the last run's count is set
				' after the loop.
				If s Then TL(s - 1).CNT = j : j = 0
				s = s + 1
			End If
			j = j + 1
		Next i
		Tmax = s - 1
		TL(Tmax).CNT = j
		For i = 0 To Tmax
			If i >= 15 Then Exit For
			L2(i).Text = Str(TL(i).CNT)
		Next i

		j = 0
		For i = 0 To Tmax
			j = j + TL(i).CNT
		Next i
		Label1(2).Text = Trim(Str(j))

		' Fifteen rows fit. The value 14 - 1 + LargeChange lets the top row reach Tmax-14; with
		' Tmax 20 and LargeChange 1, Maximum is 6, showing rows 6 to 20.
		If Tmax > 14 Then
			VS1.Maximum = Tmax - 14 + VS1.LargeChange - 1
			VS1.Visible = True
		Else
			VS1.Visible = False
		End If

		VS1.Value = 0
		' Tflg is 0 while the labels are rebuilt and set to 1 once the table and scrollbar are
		' ready.
		Dtop = 0 : Tflg = 1
	End Sub
End Class
