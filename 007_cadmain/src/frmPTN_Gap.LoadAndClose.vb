' Loads, reloads and closes a gap-editing form that works in three modes. Load picks the mode from
' MENU_code and records it in menutp: 0 for standalone use, 1 or 2 when opened from formDRC or
' formDRC2. menutp then decides how ReLoadList, FormClosing and FormClosed behave. Load and
' ReLoadList both fill the three DCD combos and build the shared dctb, dupt, dupf and dutb tables
' that group matching entries of DC_TBL. The HLayCmb and LevelCmb handlers set AutoUp, which tells
' FormClosed to write the automatic parameters.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The order of steps matters here: IsInitializing is set before any layout, list filling or
	''' parameter loading, and is cleared only as the last step.
	''' </summary>
	Private Sub frmPTN_Gap_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim j, i, w, k, sel As Short
        Dim lay As String
        Dim top, left, hi, wi, bot, rig As Integer
        Dim sy, sx As Single

        ' While this stays True, the HLayCmb and LevelCmb handlers return early. Selection changes
        ' raised during Load, including those from ParaInit, ParaSet and ParaDisp, therefore leave
        ' AutoUp at the 0 set below.
        IsInitializing = True

        Initialize()

        frmPTN_Gap_InitString()

        Call SetCharset(Me)

        If FileLyoutModule.MENU_code = 173 Then
            Me.Text = ResourcesGetString(7170)
            Me.fraBArea.Visible = True

            ' The report frame takes the gap frame's place, and the client area ends 7 pixels past
            ' fraBArea and cmdOK.
            Me.fraReport.Top = Me.fraGap.Top : Me.fraReport.Left = Me.fraGap.Left
            Me.ClientSize = New System.Drawing.Size(fraBArea.Right + 7, Me.cmdOK.Bottom + 7)
            menutp = 0
        ElseIf FileLyoutModule.MENU_code = 143 Then
            Me.Text = ResourcesGetString(8249)
            ' Each control is placed relative to one already positioned, 7 pixels apart (14 in the
            ' lower button row). Moving a line above its anchor's placement would use the anchor's
            ' designer position.
            Me.AutoFrm.Top = 8 : Me.AutoFrm.Left = 8
            Me.AutoFrm.Visible = True
            Me.SgPtFrm.Top = Me.AutoFrm.Top : Me.SgPtFrm.Left = Me.AutoFrm.Right + 7
            Me.SgPtFrm.Visible = True

            Me.fraPLay.Left = Me.AutoFrm.Left
            Me.fraPLay.Top = Me.AutoFrm.Bottom + 7
            Me.lblLayNo.Left = Me.fraPLay.Left
            Me.lblLayNo.Top = Me.fraPLay.Bottom + 7
            Me.Label7.Top = Me.fraPLay.Top
            Me.Label7.Left = Me.fraPLay.Right + 7
            Dim typ As Integer
            typ = Me.Label7.Top - 2
            Dim ObjLeft As Integer
            ObjLeft = Me.Label7.Right
            Me.updCno.Left = ObjLeft
            Me.updCno.Top = typ
            Me.Label16.Left = Me.updCno.Right + 7
            Me.Label16.Top = Me.Label7.Top
            Me.lblCno.Left = Me.Label16.Right + 1
            Me.lblCno.Top = Me.Label16.Top
            Me.cmdCAdd.Left = Me.lblCno.Left + 27
            Me.cmdCAdd.Top = Me.lblCno.Top - 2
            Me.cmdCDel.Left = Me.cmdCAdd.Right + 7
            Me.cmdCDel.Top = Me.cmdCAdd.Top
            Me.fraGap.Left = Me.Label7.Left
            Me.fraGap.Top = Me.Label7.Bottom + 7
            Me.cmdGet.Left = Me.fraGap.Left
            Me.cmdGet.Top = Me.fraGap.Bottom + 7
            Me.cmdPut.Left = Me.cmdGet.Right + 7
            Me.cmdPut.Top = Me.cmdGet.Top
            Me.cmdReport.Left = Me.cmdPut.Right + 7
            Me.cmdReport.Top = Me.cmdGet.Top
            Me.cmdGap.Left = Me.cmdReport.Right + 7
            Me.cmdGap.Top = Me.cmdGet.Top
            Me.cmdOK.Visible = False
            Me.SgPtLbl.Visible = False
            Me.SetTxt.Visible = False

            Me.CmdPGet.Top = Me.lblLayNo.Bottom + 14
            Me.CmdPGet.Left = Me.cmdGet.Left
            Me.CmdPGet.Visible = True
            Me.CmdPPut.Top = Me.CmdPGet.Top
            Me.CmdPPut.Left = Me.CmdPGet.Right + 14
            Me.CmdPPut.Visible = True
            Me.CmdExec.Top = Me.CmdPPut.Top
            Me.CmdExec.Left = Me.CmdPPut.Right + 14
            Me.CmdExec.Visible = True

            Me.cmdNG.Top = Me.CmdExec.Top
            Me.cmdNG.Left = Me.CmdExec.Right + 14

            Call ParaInit()
            Call ParaSet()
            Call ParaDisp()

            Me.ClientSize = New System.Drawing.Size(Me.SgPtFrm.Right + 7, Me.CmdExec.Bottom + 7)
            menutp = 0
            ' A negative ItemSet makes PrPtList_DoubleClick ignore double clicks until an item is
            ' chosen.
            ItemSet = -1
            SetKind = -1
            AutoUp = 0
        Else
            Me.ClientSize = New System.Drawing.Size(Me.fraGap.Right + 7, Me.cmdOK.Bottom + 7)
            ' MENU_code 58 is standalone; otherwise a visible formDRC means mode 1, and anything
            ' else is treated as formDRC2.
            If FileLyoutModule.MENU_code = 58 Then
                menutp = 0
            Else
                If formDRC.Visible Then
                    menutp = 1
                Else
                    menutp = 2
                End If
            End If
        End If

        UpdFlg = False
        unlflg = False
        gapid = 0

        inh = False

        ' i is the highest layer number, PNo - 1, the same range used for the P1..P(PNo-1) entries
        ' of cmbPno.
        i = BoadFileModule.PL_TBL(0).PNo - 1

        ' Example: i = 6 gives " 6" followed by the resource suffix, because Str pads a positive
        ' number with a leading space.
        Select Case i
            Case 1
                lay = ResourcesGetString(5128)
                Me.pnlPLay(0).Visible = False
                Me.pnlPLay(0).Enabled = False
            Case 2  'pcb
                lay = ResourcesGetString(2881)
            Case Else
                lay = Str(i) + ResourcesGetString(4529)
        End Select

        Me.lblLayNo.Text = lay
        ' menutp 0 is standalone use, 1 is opened from formDRC and 2 is opened from formDRC2. In
        ' the last two cases the layer comes from the chosen rule parameter.
        If menutp = 0 Then
            ' A standalone single-layer board starts on layer 1; any other board starts on layer
            ' 0, shown by panel 0.
            If i = 1 Then
                curlay = 1
            Else
                curlay = 0
            End If
        Else
            If menutp = 1 Then
                prmid = formDRC.GetGapPrmID
            Else
                prmid = formDRC2.GetGapPrmID
            End If
            curlay = DRCP(prmid).ply
        End If

        ' With up to eight layers, panels 0..i are all visible and take over the scrollbar's
        ' width, and the panels above i are hidden. Example: i = 4 hides panels 5 to 8.
        If i < 9 Then
            Me.vscPLay.Visible = False
            Me.vscPLay.Enabled = False
            For k = 0 To i
                Me.pnlPLay(k).Width = Me.pnlPLay(k).Width + Me.vscPLay.Width
            Next k
            For k = i + 1 To 8
                Me.pnlPLay(k).Visible = False
                Me.pnlPLay(k).Enabled = False
            Next k
        Else
            ' After both adjustments Maximum equals i and LargeChange is 8, so the highest value
            ' the user can scroll to is i - 7. Example: i = 12 gives Maximum 12 and a top value of
            ' 5, so panels 1 to 8 show P5 to P12 under ReLoadList's labelling.
            Me.vscPLay.Minimum = 1
            Me.vscPLay.Maximum = i - 7 + Me.vscPLay.LargeChange - 1
            Me.vscPLay.SmallChange = 1
            Dim LARGE As Short
            LARGE = 8
            Me.vscPLay.Maximum = Me.vscPLay.Maximum + LARGE - Me.vscPLay.LargeChange
            Me.vscPLay.LargeChange = LARGE
            Me.vscPLay.Value = 1
        End If
        toplay = 1

		If menutp = 0 Then
			InitGap()

			SettxtGap()
			Call DispGap(-1)
			If FileLyoutModule.MENU_code = 173 Then
				Me.cmbAngle.Items.Add("  0")
				Me.cmbAngle.Items.Add(" 45")
				Me.cmbPno.Items.Add(ResourcesGetString(7191))
				' cmbPno holds a leading entry and then one item per layer.
				For j = 1 To BoadFileModule.PL_TBL(0).PNo - 1
                    Me.cmbPno.Items.Add("P" & CStr(j))
				Next j
				GetPtnFile("", True)

				SetWdtVia()
				InitAra()
				DispAra(nara)
				chkDis.CheckState = dArDRC
			End If
		Else

			' In design-rule mode only entry 0 of tgap is used. The rule parameter's 36 by 11 gap
			' and DCD values are copied into that entry's slot for layer curlay - 1.
			ReDim_UTILITY.DoReDim(tgap, 0, False)
			notgap = 1
			ngap = 0

			For i = 0 To 35
				For k = 0 To 10
                    tgap(ngap).gap(curlay - 1, i, k) = DRCP(prmid).gap(i, k)
                    tgap(ngap).DCD(curlay - 1, i, k) = DRCP(prmid).DCD(i, k)
				Next k
			Next i

			SettxtGap()
			Call DispGap(-1)
		End If

		' A layer above 8 is reached by scrolling. Example: curlay 10 sets the value to 3, so the
		' last panel shows P10.
		If curlay < 9 Then
			Me.pnlPLay(curlay).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
			Me.pnlPLay(curlay).FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Else
			Me.vscPLay.Value = curlay - 7
		End If

		' inh stays True while the gap ID lists and DCD lists are rebuilt and while DispGapL runs;
		' it is cleared only before DispGapID.
		inh = True
		cmbSGapIDL.Items.Clear()
		cmbTGapIDL.Items.Clear()
        ' The target list copies the source list item for item. The source starts on the first
        ' named gap (index 1) and the target starts on the leading entry.
        cmbSGapIDL.Items.Add(ResourcesGetString(3326))
		For i = 0 To 5
			cmbSGapIDL.Items.Add(GetGapNameOne(i))
		Next 
		For i = 0 To cmbSGapIDL.Items.Count - 1
			cmbTGapIDL.Items.Add(VB6.GetItemString(cmbSGapIDL, i))
		Next 
		cmbSGapIDL.SelectedIndex = 1
		cmbTGapIDL.SelectedIndex = 0


		For i = 1 To 3
			' Each combo keeps one leading entry. After it, combo item n corresponds to dctb(n)
			' once dctb has been compacted.
			Me.cmbDCD(i).Items.Clear()
            Me.cmbDCD(i).Items.Add(ResourcesGetString(3677))
		Next 

		' dctb(0) holds the count, and dctb(1..) hold DC_TBL indices whose typ Mod 16 is not 2, 5,
		' 6 or 15; the scan stops at index 4095. Example: typ values 0, 5, 3 for indices 1 to 3
		' give a count of 2 with entries 1 and 3.
		ReDim dctb(BoadFileModule.DC_TBL(0).cd)
		k = 1
        For w = 1 To BoadFileModule.DC_TBL(0).cd
			If w >= 4096 Then Exit For
			Select Case BoadFileModule.DC_TBL(w).typ Mod 16
				Case 2, 5, 6, 15
				Case Else
                    dctb(k) = w
                    k += 1
			End Select
		Next 
        dctb(0) = k - 1

		DataSetLibrary.DataSet.Instance().CppFacade.CppComAptSort4(dctb(0))

        ' dupf starts as the identity, so each position is its own group.
        ReDim dupf(dctb(0))
        For w = 1 To dctb(0)
            dupf(w) = w
        Next

		' dupt is an uncompacted copy that includes the count in element 0. It keeps mapping
		' positions to DC_TBL indices after dctb is compacted.
		ReDim dupt(dctb(0))
		For k = 0 To dctb(0)
			dupt(k) = dctb(k)
		Next k

		For i = 1 To dupt(0)
			' Only neighbouring entries whose cd is 10000 or more are compared. On a match the
			' later position gets no combo item, its dctb slot becomes -1, and the earlier
			' position is linked to it through dupf.
			If i > 1 And BoadFileModule.DC_TBL(dupt(i)).cd >= 10000 And BoadFileModule.DC_TBL(dupt(i - 1)).cd >= 10000 Then
				If CheckApt(BoadFileModule.DC_TBL(dupt(i - 1)), BoadFileModule.DC_TBL(dupt(i))) Then
					dupf(i - 1) = i
					dctb(i) = -1
					GoTo Skip40
				End If
			End If
			k = dupt(i)
			lay = DcdFmt(k, BoadFileModule.DC_TBL(k).cd)

			For j = 1 To 3
				Me.cmbDCD(j).Items.Add(lay)
			Next 
Skip40: 
		Next i
        ' Removes the -1 slots in place and keeps the order. Example: entries a, b, -1, c give a,
        ' b, c with a count of 3.
        k = 1
        For i = 1 To dctb(0)
            If dctb(i) <> -1 Then
                If i <> k Then
                    dctb(k) = dctb(i)
                End If
                k = k + 1
            End If
        Next i
        ' This runs only when something was removed. dutb maps each DC_TBL index to its position
        ' in dupt, or 0 if the index is not listed.
        If dctb(0) <> k - 1 Then
            dctb(0) = k - 1
            ReDim dutb(BoadFileModule.DC_TBL(0).cd) ' need 'zero' elements
            For i = 1 To BoadFileModule.DC_TBL(0).cd
                dutb(i) = 0
            Next
            For i = 1 To dupt(0)
                dutb(dupt(i)) = i
            Next i

            ' Each run of linked positions is pointed at its first position. Example: 1,3,4,4,5
            ' becomes 1,2,2,2,5. The inner loop always stops because the last position is never
            ' linked forward. Because the loop variable i is advanced inside the For, the outer
            ' loop resumes after the run.
            For i = 1 To dupt(0)
                If dupf(i) <> i Then
                    k = i
                    Do While dupf(i) <> i
                        i = i + 1
                    Loop
                    For j = k To i
                        dupf(j) = k
                    Next j
                End If
            Next i
            DataSetLibrary.DataSet.Instance().CppFacade.CppComSetDup(dutb, dupt, dupf)
        End If
        Call DispGapL()
        inh = False
        Call DispGapID()


		'新しいフォームのメニュー群が開く位置を決定
		If menutp = 0 Then
			' The / operator yields a Double here, which Option Strict Off converts to Integer
			' without an explicit cast. The horizontal centre is shifted by MIRACLE_1.Left.
			Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2
			Me.Left = MIRACLE_1.Left + System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2
		Else
			If menutp = 1 Then
				' The form's bottom edge lines up with the bottom of the owner's tab control or
				' check-list panel, and its left edge with their left edge.
				Me.Top = formDRC.Top + formDRC.TabControl1.Top + formDRC.TabControl1.Height - Me.Height
				Me.Left = formDRC.Left + formDRC.TabControl1.Left
			Else
				Me.Top = formDRC2.Top + formDRC2.Pnl_CheckList.Top + formDRC2.Pnl_CheckList.Height - Me.Height
				Me.Left = formDRC2.Left + formDRC2.Pnl_CheckList.Left

			End If
			' In design-rule mode the layer is fixed to the parameter's layer, so the layer
			' panels, the scrollbar, Get/Put and the controls beside lblCno are locked or hidden.
			For i = 0 To 8
				Me.pnlPLay(i).Enabled = False
			Next 
			Me.vscPLay.Enabled = False
			Me.cmdGet.Enabled = False
			Me.cmdPut.Enabled = False
			Me.Label7.Visible = False
			Me.updCno.Visible = False
			Me.Label16.Visible = False
			Me.lblCno.Visible = False
			Me.cmdCAdd.Visible = False
			Me.cmdCDel.Visible = False
		End If

        IsInitializing = False

	End Sub

    ''' <summary>
    ''' Repeats the design-rule branch of Load for a new parameter taken from the design-rule window that opened it.
    ''' </summary>
    Public Sub ReLoadList()

        Dim MaxCnt As Short
        Dim dtl As String
        Dim i, j, k, w As Integer

        ' The If operator evaluates only the branch it picks, so only one window is queried; any
        ' menutp other than 1 reads formDRC2.
        prmid = If(menutp = 1, formDRC.GetGapPrmID, formDRC2.GetGapPrmID)
        curlay = DRCP(prmid).ply

        ' Repeats Load's single-entry reset, so tgap holds only the newly chosen parameter.
        ReDim_UTILITY.DoReDim(tgap, 0, False)
        notgap = 1
        ngap = 0

        For i = 0 To 35
            For k = 0 To 10
                tgap(ngap).gap(curlay - 1, i, k) = DRCP(prmid).gap(i, k)
                tgap(ngap).DCD(curlay - 1, i, k) = DRCP(prmid).DCD(i, k)
            Next k
        Next i

        SettxtGap()
        Call DispGap(-1)


        ' Scrolls so the parameter's layer falls on a panel, then relabels and recolours the eight
        ' layer panels from the new scroll value; panel 0 stays all layers.
        If curlay > 8 Then
            Me.vscPLay.Value = curlay - 7
        Else
            Me.vscPLay.Value = 1
        End If


        ' Panel i shows layer i + value - 1, using a full-width P and Str's leading space.
        ' Example: curlay 11 sets the value to 4, so panel 8 shows P 11 and is highlighted while
        ' the rest turn grey.
        For i = 1 To 8
            Me.pnlPLay(i).Text = "Ｐ" & Str(i + Me.vscPLay.Value - 1)
            If i + Me.vscPLay.Value - 1 = curlay Then
                Me.pnlPLay(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            Else
                Me.pnlPLay(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            End If
        Next

        inh = True
        cmbSGapIDL.Items.Clear()
        cmbTGapIDL.Items.Clear()
        cmbSGapIDL.Items.Add(ResourcesGetString(3326))
        For i = 0 To 5
            cmbSGapIDL.Items.Add(GetGapNameOne(i))
        Next
        ' Items are copied directly instead of through the VB6 helper; the resulting list matches
        ' Load's.
        For i = 0 To cmbSGapIDL.Items.Count - 1
            cmbTGapIDL.Items.Add(cmbSGapIDL.Items(i))
        Next
        cmbSGapIDL.SelectedIndex = 1
        cmbTGapIDL.SelectedIndex = 0


        For i = 1 To 3
            Me.cmbDCD(i).Items.Clear()
            Me.cmbDCD(i).Items.Add(ResourcesGetString(3677))
        Next

        ' This rebuild of the DCD lists and duplicate tables mirrors Load step for step, so a
        ' change to one copy must be made in the other as well.
        ReDim dctb(BoadFileModule.DC_TBL(0).cd)
        k = 1
        For w = 1 To BoadFileModule.DC_TBL(0).cd
            If w >= 4096 Then Exit For
            Select Case BoadFileModule.DC_TBL(w).typ Mod 16
                Case 2, 5, 6, 15
                Case Else
                    dctb(k) = w
                    k += 1
            End Select
        Next
        dctb(0) = k - 1

        DataSetLibrary.DataSet.Instance().CppFacade.CppComAptSort4(dctb(0))

        ReDim dupf(dctb(0))
        For w = 1 To dctb(0)
            dupf(w) = w
        Next

        ReDim dupt(dctb(0))
        For k = 0 To dctb(0)
            dupt(k) = dctb(k)
        Next k

        For i = 1 To dupt(0)
            If i > 1 And BoadFileModule.DC_TBL(dupt(i)).cd >= 10000 And BoadFileModule.DC_TBL(dupt(i - 1)).cd >= 10000 Then
                If CheckApt(BoadFileModule.DC_TBL(dupt(i - 1)), BoadFileModule.DC_TBL(dupt(i))) Then
                    dupf(i - 1) = i
                    dctb(i) = -1
                    GoTo Skip40
                End If
            End If
            k = dupt(i)
            dtl = DcdFmt(k, BoadFileModule.DC_TBL(k).cd)
            For j = 1 To 3
                Me.cmbDCD(j).Items.Add(dtl)
            Next
Skip40:
        Next i
        k = 1
        For i = 1 To dctb(0)
            If dctb(i) <> -1 Then
                If i <> k Then
                    dctb(k) = dctb(i)
                End If
                k = k + 1
            End If
        Next i
        If dctb(0) <> k - 1 Then
            dctb(0) = k - 1
            ReDim dutb(BoadFileModule.DC_TBL(0).cd) ' need 'zero' elements
            For i = 1 To BoadFileModule.DC_TBL(0).cd
                dutb(i) = 0
            Next
            For i = 1 To dupt(0)
                dutb(dupt(i)) = i
            Next i

            For i = 1 To dupt(0)
                If dupf(i) <> i Then
                    k = i
                    Do While dupf(i) <> i
                        i = i + 1
                    Loop
                    For j = k To i
                        dupf(j) = k
                    Next j
                End If
            Next i
            DataSetLibrary.DataSet.Instance().CppFacade.CppComSetDup(dutb, dupt, dupf)
        End If
        Call DispGapL()
        inh = False
        Call DispGapID()

    End Sub

	Private Sub frmPTN_Gap_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Cancel is read and written back unchanged, so closing is never stopped here.
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason


		' Only design-rule mode notifies an owner, and it passes UpdFlg before either flag is
		' touched. The reset on application exit therefore happens after the owner has received
		' the value.
		If menutp = 0 Then Exit Sub
		If menutp = 1 Then
			Call formDRC.NotifyGapEnd(UpdFlg)
		ElseIf menutp = 2 Then
			Call formDRC2.NotifyGapEnd(UpdFlg)
		End If
		If UnloadMode = System.Windows.Forms.CloseReason.ApplicationExitCall And unlflg Then
			UpdFlg = False
			unlflg = False
		End If

		eventArgs.Cancel = Cancel
	End Sub

	Private Sub frmPTN_Gap_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		Dim cmsg As String
        Dim Cansel As Boolean
        Dim i As Short

        ' In design-rule mode the owner's GapView flag is cleared and the method returns early,
        ' skipping the journal entry and the menu unlock that standalone use performs.
        If menutp = 1 Then
            formDRC.GapView = False
            Exit Sub
        ElseIf menutp = 2 Then
            formDRC2.GapView = False
            Exit Sub
        End If

        If FileLyoutModule.MENU_code = 173 Then
            cmsg = ResourcesGetString(7170)
            JOURNAL_PUT(cmsg, -1, -1)
        ElseIf FileLyoutModule.MENU_code = 143 Then
            ' Edits are saved only after OK. A second Yes/No decides whether formDRC.ReflectGap
            ' runs as well. The board's gap table is sized with notgap - 1, matching the
            ' 0..notgap-1 copy loop, and each entry is stored as a clone of the tgap entry.
            If CheckModify() Then
                If MsgBox(ResourcesGetString(1837) + " " + ResourcesGetString(2861), MsgBoxStyle.OkCancel, ResourcesGetString(2862)) = MsgBoxResult.Ok Then
                    Cansel = False
                    If MsgBox(ResourcesGetString(7418), MsgBoxStyle.YesNo, ResourcesGetString(8250)) = MsgBoxResult.Yes Then Cansel = True
                    DataSetLibrary.DataSet.ActiveBoardFile().Gap.GapReDim(notgap - 1, False)
                    For i = 0 To notgap - 1
                        Dim [tO] As Object
                        [tO] = tgap(i).Clone()
                        FileLyoutModule.DRCG(i) = CType([tO], DRCGAP)
                    Next
                    DataSetLibrary.DataSet.ActiveBoardFile().Gap.Save("")
                    mdlPTN_Input.MapAll()
                    If Cansel Then
                        formDRC.ReflectGap()
                    End If
                End If
            End If

            ' AutoUp is set only by the HLayCmb and LevelCmb handlers after Load. The parameters
            ' are written to the board file name with the ARP extension, and a nonzero result
            ' shows an error message.
            If AutoUp > 0 Then
                If ParaWrite(ChangeExtention(FileLyoutModule.B_FILE_NAME, ARP)) <> 0 Then
                    MsgBox(ResourcesGetString(3060), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                End If
            End If

            cmsg = ResourcesGetString(8249)
            JOURNAL_PUT(cmsg, -1, -1)
        Else
            cmsg = ResourcesGetString(6879)
            JOURNAL_PUT(cmsg, -1, -1)
        End If
		' MENU_code is reset to 999 only after the branches above have used the value set when the
		' form opened.
		Call MENU_LOCK_OFF()
        FileLyoutModule.MENU_code = 999
        Call MENU_NAME_DISP()
        Call MSG_DISP(999)
	End Sub

	Private Sub HLayCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HLayCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub

		' Stores the chosen entry's item data as RootHLay(0) and flags AutoUp, so FormClosed
		' writes the parameters.
		AutoPara.RootHLay(0) = VB6.GetItemData(Me.HLayCmb, Me.HLayCmb.SelectedIndex)
		AutoUp = 1
	End Sub

	Private Sub lblGapID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblGapID.Click
		' lblGapID's coordinates are offset by fraGap's position to place fraIGap beside the
		' label. Focus goes to txtWGap, and ClrIdx is reset to 0.
		Me.fraIGap.Left = Me.fraGap.Left + Me.lblGapID.Right
		Me.fraIGap.Top = Me.fraGap.Top + Me.lblGapID.Top

        Me.Label1.Text = ResourcesGetString(3326)
		Me.fraIGap.Visible = True
		Me.txtWGap.Focus()
		ClrIdx = 0
	End Sub

	Private Sub LevelCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LevelCmb.SelectedIndexChanged
		If IsInitializing Then Exit Sub

		' Follows the same pattern as HLayCmb: stores the item data and flags AutoUp for the write
		' in FormClosed.
		AutoPara.Level = VB6.GetItemData(Me.LevelCmb, Me.LevelCmb.SelectedIndex)
		AutoUp = 1
	End Sub

	Private Sub pnlPLay_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pnlPLay.Click
        Dim Index As Short = pnlPLay.GetIndex(eventSender)
        Dim i, j As Short

		' Clicking the current layer does nothing. The old layer's panel is reset only if
		' LayerToIndex returns a visible panel index from 0 to 8.
		j = IndexToLayer(Index)
		If j = curlay Then Exit Sub
		i = LayerToIndex(curlay)
		If i >= 0 And i <= 8 Then
			Me.pnlPLay(i).BackColor = System.Drawing.SystemColors.Control
			Me.pnlPLay(i).FlatStyle = System.Windows.Forms.FlatStyle.Standard
		End If
		Me.pnlPLay(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
		Me.pnlPLay(Index).FlatStyle = System.Windows.Forms.FlatStyle.Flat

		curlay = j

		SettxtGap()

		' When gapid is 0 the display comes from DispGap(-1); otherwise it comes from DispGapL.
		If gapid = 0 Then
			Call DispGap(-1)
		Else
			Call DispGapL()
		End If
	End Sub

	Private Sub PrPtList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrPtList.DoubleClick

		' While ItemSet is negative, as Load leaves it in MENU_code 143, a double click does
		' nothing. Otherwise the trimmed text of item ItemSet opens for editing in SetTxt.
		If ItemSet < 0 Then
			Exit Sub
		End If
		Me.SetTxt.Text = Trim(VB6.GetItemString(Me.PrPtList, ItemSet))
        Me.SgPtLbl.Text = ResourcesGetString(8261) + ResourcesGetString(6286) + ResourcesGetString(1182)
		Me.SgPtLbl.Visible = True
		Me.SetTxt.Visible = True
		Me.SetTxt.Focus()
	End Sub
End Class
