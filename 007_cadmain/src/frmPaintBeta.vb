' Dialog for editing shared display settings kept in module-level variables such as DHatch and
' DSigCol: fill style, signal colouring, pin size, draw mode, and land, line and hole display. On
' Load the current values are copied into the SD fields. Each tab switch runs the matching Set
' routine to push the variables into that page's controls, with inh raised so the controls' change
' handlers do not write back. Later edits go straight into the shared variables through the Get
' routines. OK stores them in the view configuration, refreshes the snapshot and redraws; Close
' restores the snapshot, discarding anything changed since the last OK or since Load.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage


Friend Class frmPaintBeta
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' The combo, check-box and slider handlers do nothing while this is True; it starts False.
	''' </summary>
	Dim FrmInitialize As Boolean = False
    'UPGRADE_ToDo: 構造体 frmPaint.Prst に格納する場合のような、固定長の文字列に注意してください。 次をクリックしてください: ' 6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
	Dim Prst As String
	
    ''' <summary>
    ''' Raised by every Set routine while it copies variables into controls, so the change events it
    ''' causes return early instead of calling a Get routine and overwriting the variable being
    ''' shown.
    ''' </summary>
    Private inh As Boolean
	''' <summary>
	''' These SD fields, together with SPinSZNo, are the undo snapshot: filled on Load, refreshed by
	''' OK and copied back into the shared variables by Close.
	''' </summary>
	Dim SDHatch As Short
	Dim SDSigCol As Short
	Dim SDPinFlg As Short
	Dim SDPinSiz As Short
	Dim SPinSZNo As Short
	Dim SDDrawMode As Short
	Dim SDLinEdg As Short
	Dim SDLndCol As Short
	Dim SDHolDis As Short
	''' <summary>
	''' Maps the packed DHatch code onto the paint option buttons, the hatch text box and the two
	''' combos; GetPrm performs the reverse packing.
	''' </summary>
	Private Sub SetPrm()
		Dim j As Short
		
        ' Lets the remaining assignments run, and inh be lowered, even if setting a control fails.
        On Error Resume Next
		
		inh = True
		
		'最上位ｺｰﾄﾞ選択
		'UPGRADE_WARNING: SelectCase に新がついた… をサポートしてください。 次をクリックしてください: ' 2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Select Case DHatch
			' A code of -1 selects the first paint option.
			Case - 1
				optPaint(0).Checked = True
			Case 0
				optPaint(2).Checked = True
				cmbHatch.SelectedIndex = 0
			Case - 99
				optPaint(2).Checked = True
				cmbHatch.SelectedIndex = 1
			' Codes -10 to -15 map to combo indices 2 to 7, for example -10 gives -8 - (-10) = 2
			' and -15 gives 7.
			Case - 10, - 11, - 12, - 13, - 14, - 15
				optPaint(2).Checked = True
				cmbHatch.SelectedIndex = - 8 - DHatch
			' Any other code is a hatch spacing with an optional thousands offset.
			Case Else
				optPaint(1).Checked = True
				' Str puts a leading space before positive numbers, so 2025 shows as " 25".
				txtHatch.Text = Str(DHatch Mod 1000)
				' Recovers the offset that picks cmbPS: 2025 gives Int(2024 / 1000) = 2, clamped
				' to index 1, while 25 gives Int(24 / 1000) = 0.
				j = Int((DHatch - 1) / 1000)
				If j > 0 Then
					j = 1
				End If
				cmbPS.SelectedIndex = j
		End Select
		' Moving focus to the tab control keeps it off the controls just set; inh is lowered only
		' after all of them hold their new values.
		tabDis.Focus() : inh = False : Exit Sub
	End Sub
	''' <summary>
	''' Unpacks DSigCol bits: bit 1 chooses the second signal option, bit 2 ticks chkGray and bit 4
	''' ticks chkBlink.
	''' </summary>
	Private Sub SetSig()
		On Error Resume Next
		
		inh = True
        If (DSigCol And 1) Then
            'UPGRADE_WARNING: オブジェクト optSig() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            optSig(1).Checked = True
        Else
            'UPGRADE_WARNING: オブジェクト optSig() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            optSig(0).Checked = True
        End If
        ' Bits 2 and 4 are read even when bit 1 is clear, so the check boxes can show ticks that
        ' GetSig will drop.
        If (DSigCol And 2) Then
            chkGray.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkGray.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (DSigCol And 4) Then
            chkBlink.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkBlink.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
		tabDis.Focus() : inh = False : Exit Sub
	End Sub
	''' <summary>
	''' A zero DPinFlg selects the second pin option and any non-zero value the first; the slider is
	''' set to the stored pin size number.
	''' </summary>
	Private Sub SetPsz()
		
		On Error Resume Next
		
		inh = True
		
        If (DPinFlg = 0) Then
            'UPGRADE_WARNING: オブジェクト optPsz() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            optPsz(1).Checked = True
        Else
            'UPGRADE_WARNING: オブジェクト optPsz() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            optPsz(0).Checked = True
        End If

		sldPin.Value = PinSZNo
		tabDis.Focus() : inh = False : Exit Sub
	End Sub
	''' <summary>
	''' DDrawMode is used directly as the button index, so it must be 0 or 1 for a button to be
	''' checked.
	''' </summary>
	Private Sub SetDmd()
		On Error Resume Next
		
		inh = True
		'UPGRADE_WARNING: オブジェクト optDraw() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		optDraw(DDrawMode).Checked = True
		tabDis.Focus() : inh = False : Exit Sub
	End Sub
	''' <summary>
	''' Each stored value is used directly as an index: 0 or 1 for land and line, 0 to 2 for holes.
	''' </summary>
	Private Sub SetFig()
		On Error Resume Next
		
		inh = True
		'UPGRADE_WARNING: オブジェクト optLNDDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		optLNDDis(DLndCol).Checked = True
		'UPGRADE_WARNING: オブジェクト optLINDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		optLINDis(DLinEdg).Checked = True
		'UPGRADE_WARNING: オブジェクト optHOLDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		optHOLDis(DHolDis).Checked = True
		tabDis.Focus() : inh = False : Exit Sub
	End Sub
	''' <summary>
	''' Packs the paint page back into DHatch. The loop finds the first checked paint option; if
	''' none is checked, w ends at 3 and DHatch keeps its value.
	''' </summary>
	Private Sub GetPrm()
		Dim w As Short
		
		w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optPaint() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optPaint(w).Checked Then Exit Do
			w = w + 1
		Loop While w <= 2
		'UPGRADE_WARNING: SelectCase に新がついた… をサポートしてください。 次をクリックしてください: ' 2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Select Case w
			Case 0
				DHatch = - 1
			' The spacing comes from the text box; a zero or unreadable entry is replaced by
			' DefHatch, and the text is updated to match.
			Case 1
				DHatch = Val(txtHatch.Text)
				If DHatch = 0 Then
					DHatch = DefHatch
					txtHatch.Text = Str(DHatch)
				End If
				Dim x As Short = cmbPS.SelectedIndex
				' Any cmbPS selection above 0 adds 2000, and no selection (-1) adds nothing. For
				' example, 25 with index 1 becomes 2025, which SetPrm unpacks back to 25 and index
				' 1.
				If x > 0 Then x = 2 Else x = 0
				DHatch = DHatch + x * 1000
			Case 2
                'UPGRADE_WARNING: SelectCase に新がついた… をサポートしてください。 次をクリックしてください: ' 2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                Dim cmbselect As Integer = cmbHatch.SelectedIndex
                ' Mirrors SetPrm: index 0 or none gives 0, index 1 gives -99, and indices 2 to 7
                ' give -10 to -15. Higher indices leave DHatch unchanged.
                Select Case cmbselect
                    Case Is <= 0
                        DHatch = 0
                    Case 1
                        DHatch = -99
                    Case 2 To 7
                        DHatch = -8 - cmbHatch.SelectedIndex
                End Select

        End Select
	End Sub
	''' <summary>
	''' Rebuilds DSigCol from the signal page; with neither option checked, w is 2 and the value is
	''' kept.
	''' </summary>
	Private Sub GetSig()
		Dim w As Short
		
		w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optSig() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optSig(w).Checked Then Exit Do
			w = w + 1
		Loop While w <= 1
		'UPGRADE_WARNING: SelectCase に新がついた… をサポートしてください。 次をクリックしてください: ' 2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Select Case w
			' The first option clears all bits, so the gray and blink ticks are ignored.
			Case 0
                DSigCol = 0
			' The second option sets bit 1, adds bit 2 for gray and then bit 4 for blink, so gray
			' plus blink gives 3 + 4 = 7.
			Case 1
                If chkGray.CheckState Then
                    DSigCol = 3
                Else
                    DSigCol = 1
                End If
                    If chkBlink.CheckState Then
                        DSigCol = DSigCol + 4
                    End If
		End Select
	End Sub
	
	''' <summary>
	''' The first option stores flag 1 and the second flag 0, inverse to the button order that
	''' SetPsz uses.
	''' </summary>
	Private Sub GetPsz()
		Dim w As Short
        w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optPsz() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optPsz(w).Checked Then Exit Do
			w = w + 1
		Loop While w <= 1
		'UPGRADE_WARNING: SelectCase に新がついた… をサポートしてください。 次をクリックしてください: ' 2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Select Case w
			Case 0
				DPinFlg = 1
			Case 1
                DPinFlg = 0
		End Select
		' The slider position is kept as the size number, and the actual size is looked up from it
		' through PinSize.
		PinSZNo = sldPin.Value
        DPinSiz = PinSize(PinSZNo)
	End Sub
	''' <summary>
	''' The first checked of the two draw options sets the mode, and 1 is the fallback when neither
	''' is checked.
	''' </summary>
	Private Sub GetDmd()
		Dim w As Short
		
		w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optDraw() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optDraw(w).Checked Then Exit Do
			w = w + 1
		Loop While w <= 1
        If w <= 1 Then
            DDrawMode = w
        Else
            DDrawMode = 1
        End If
	End Sub
	
	''' <summary>
	''' Unlike the other Get routines, no loop exits early: every checked button assigns its index,
	''' and a group with nothing checked keeps its old value.
	''' </summary>
	Private Sub GetFig()
		Dim w As Short
		
		w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optLNDDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optLNDDis(w).Checked Then 
				DLndCol = w
			End If
			'UPGRADE_WARNING: オブジェクト optLINDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optLINDis(w).Checked Then 
				DLinEdg = w
			End If
			w = w + 1
		Loop While w <= 1
		' The hole group has three buttons, so this loop runs to index 2.
		w = 0
		Do 
			'UPGRADE_WARNING: オブジェクト optHOLDis() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			If optHOLDis(w).Checked Then 
				DHolDis = w
			End If
			w = w + 1
		Loop While w <= 2
	End Sub
	''' <summary>
	''' Called when the text box gains focus. Whitespace-only text is cleared; otherwise a selection
	''' starts at 0 with a length taken from LenB of the trimmed text.
	''' </summary>
	Private Sub SelValue(ByRef obj As TextBox)
		'UPGRADE_WARNING: LenB に新しい動作があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
		Dim l As Short
		
		With obj
			'UPGRADE_WARNING: オブジェクト Trim() のデフォルト プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			l = LenB(Trim(.Text))
			If l = 0 Then
				.Text = ""
			Else
				.SelectionStart = 0
				.SelectionLength = l
			End If
		End With
	End Sub
	
	''' <summary>
	''' The Get routines have already written edits into the shared variables, so copying the
	''' snapshot back is what cancels them. After an OK it keeps the values saved by that OK.
	''' </summary>
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
				DHatch = SDHatch
                DSigCol = SDSigCol
                DPinSiz = SDPinSiz
                DPinFlg = SDPinFlg
                PinSZNo = SPinSZNo
                DDrawMode = SDDrawMode
                DLndCol = SDLndCol
                DLinEdg = SDLinEdg
                DHolDis = SDHolDis

                Me.Close()


    End Sub
	
	Private Sub cmdCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCol.Click
		' Opens frmSigCol modeless (0) with this dialog as owner.
		Call VB6.ShowForm(frmSigCol, 0, Me)
	End Sub
	
	''' <summary>
	''' Saves the current values to the view configuration and makes them the new snapshot, so a
	''' later Close no longer reverts them; the dialog stays open.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		SubFileLyoutModule.Config().View().Hatch = DHatch
		SDHatch = DHatch
		SubFileLyoutModule.Config().View().SigCol = DSigCol
		SDSigCol = DSigCol
        ' The configuration receives the slider number PinSZNo, not the looked-up DPinSiz.
        SubFileLyoutModule.Config().View().PinSize = PinSZNo
        SubFileLyoutModule.Config().View().PinFlag = DPinFlg
        SDPinSiz = DPinSiz
		SDPinFlg = DPinFlg
		SPinSZNo = PinSZNo
		SubFileLyoutModule.Config().View().DrawMode = DDrawMode
		SDDrawMode = DDrawMode
		SDLndCol = DLndCol
		SDLinEdg = DLinEdg
		SDHolDis = DHolDis
		SubFileLyoutModule.Config().View().LandColor = DLndCol
		SubFileLyoutModule.Config().View().LineEdge = DLinEdg
		SubFileLyoutModule.Config().View().HoleDis = DHolDis
		' Timer3 is stopped and REDRAW_LOCK_SW is held at 1 for the duration of REDRAW_WIN, then
		' SigColBlink runs and the timer restarts.
		Call Disp_Color_Call(- 1)
        MIRACLE_1.Timer3.Enabled = False
        REDRAW_LOCK_SW = 1       '再描画ロック
        Call REDRAW_WIN()
        REDRAW_LOCK_SW = 0
		Call SigColBlink()
        MIRACLE_1.Timer3.Enabled = True
    End Sub
	
	''' <summary>
	''' Takes the undo snapshot before any control is touched, then sets captions and fonts, centres
	''' the dialog over MIRACLE_1, fills the combos and opens the first visible settings tab.
	''' </summary>
	Private Sub frmPaintBeta_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
       

        On Error Resume Next
        inh = False
        SDHatch = DHatch
        SDSigCol = DSigCol
        SDPinSiz = DPinSiz
        SDPinFlg = DPinFlg
        SPinSZNo = PinSZNo
        SDDrawMode = DDrawMode
        SDLndCol = DLndCol
        SDLinEdg = DLinEdg
        SDHolDis = DHolDis

        Call frmPaintBeta_InitString()


        Call SetCharset(Me)

        ' Centring subtracts the dialog size from MIRACLE_1's size, so a 600-wide window and a
        ' 200-wide dialog put Left 200 to the right of MIRACLE_1's left edge.
        Left = MIRACLE_1.Left + (MIRACLE_1.Width - Width) / 2
        Top = MIRACLE_1.Top + (MIRACLE_1.Height - Height) / 2

        ' inh is False here, so setting these indices reaches GetPrm through the combo handlers.
        cmbHatch.Items.Clear()
        cmbHatch.Items.Add(ResourcesGetString(7543))
        cmbHatch.SelectedIndex = 0

        cmbPS.Items.Clear()
        cmbPS.Items.Add(ResourcesGetString(7551))
        cmbPS.Items.Add(ResourcesGetString(7553))
        cmbPS.SelectedIndex = -1

        ' With bit 64 of PayViewer set, tab 1 is hidden and tab 2 is opened instead.
        If (DD_Data_MODULE.PayViewer And 64) Then
            tabDis.TabPages.Item(1).Hide()
            tabDis.SelectedIndex = 2
        Else
            ' A SelectedIndex change runs tabDis_SelectedIndexChanged; SetSig is also called
            ' directly, since that event fires only when the index actually changes.
            tabDis.SelectedIndex = 1
            Call SetSig()
        End If


    End Sub

    ''' <summary>
    ''' Loads every caption from the string resources by number; On Error Resume Next lets the rest
    ''' load if one assignment fails.
    ''' </summary>
    Private Sub frmPaintBeta_InitString()
        '********************************************************************************
        '処理内容 : 文字列設定処理
        '********************************************************************************
        On Error Resume Next

        'UPGRADE_WARNING: オブジェクト Me.Caption の既定プロパティを解決できません。 詳細については、次をクリックしてください: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Text = ResourcesGetString(7556)

        optPaint(0).Text = ResourcesGetString(7537)
        optPaint(1).Text = ResourcesGetString(7538)
        optPaint(2).Text = ResourcesGetString(7539)
        Label3.Text = ResourcesGetString(7542)

        cmdOK.Text = ResourcesGetString(5884)
        cmdClose.Text = ResourcesGetString(6511)

        Label1.Text = "< " & ResourcesGetString(7550) & " >"

        tabDis.TabPages.Item(0).Text = ResourcesGetString(7557)
        tabDis.TabPages.Item(1).Text = ResourcesGetString(7558)
        tabDis.TabPages.Item(2).Text = ResourcesGetString(7574)
        tabDis.TabPages.Item(3).Text = ResourcesGetString(7596)
        tabDis.TabPages.Item(4).Text = ResourcesGetString(7662)

        optSig(0).Text = ResourcesGetString(7559)
        optSig(1).Text = ResourcesGetString(7560)
        cmdCol.Text = ResourcesGetString(7561)
        chkGray.Text = ResourcesGetString(7562)
        chkBlink.Text = ResourcesGetString(5105)
        optPsz(0).Text = ResourcesGetString(7574)
        optPsz(1).Text = ResourcesGetString(7575)
        Label2.Text = "< " & ResourcesGetString(7576) & " >"

        optDraw(0).Text = ResourcesGetString(2863)
        optDraw(1).Text = ResourcesGetString(3733)

        Frame1.Text = ResourcesGetString(7663)
        Frame2.Text = ResourcesGetString(7664)
        Frame3.Text = ResourcesGetString(7917)

        optLNDDis(0).Text = ResourcesGetString(7665)
        optLNDDis(1).Text = ResourcesGetString(7666)
        optLINDis(0).Text = ResourcesGetString(7667)
        optLINDis(1).Text = ResourcesGetString(7668)

        optHOLDis(0).Text = ResourcesGetString(7918)
        optHOLDis(1).Text = ResourcesGetString(7919)
        optHOLDis(2).Text = ResourcesGetString(7920)

    End Sub

    ''' <summary>
    ''' A CheckedChanged event fires for both the button being cleared and the one being checked;
    ''' only the checked one proceeds, and nothing is written back while a Set routine is running.
    ''' </summary>
    Private Sub optHOLDis_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optHOLDis.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optHOLDis.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetFig()
        End If
    End Sub

    Private Sub optLINDis_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLINDis.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optLINDis.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetFig()
        End If
    End Sub

    Private Sub optLNDDis_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLNDDis.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optLNDDis.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetFig()
        End If
    End Sub

    Private Sub optDraw_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDraw.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optDraw.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetDmd()
        End If
    End Sub

    Private Sub optPaint_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPaint.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optPaint.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetPrm()
        End If
    End Sub

    Private Sub optPsz_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPsz.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optPsz.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetPsz()
        End If
    End Sub

    Private Sub optSig_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSig.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optSig.GetIndex(eventSender)
            If inh Then Exit Sub
            Call GetSig()
        End If
    End Sub

    ''' <summary>
    ''' Besides inh, the combo, check-box and slider handlers also exit while FrmInitialize is True.
    ''' </summary>
    Private Sub cmbPS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPS.SelectedIndexChanged
        If inh Then Exit Sub
        If FrmInitialize Then Exit Sub
        Call GetPrm()
    End Sub

    Private Sub cmbHatch_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbHatch.SelectedIndexChanged
        If inh Then Exit Sub
        If FrmInitialize Then Exit Sub
        Call GetPrm()
    End Sub
	
    Private Sub chkBlink_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBlink.CheckStateChanged
        If inh Then Exit Sub
        If FrmInitialize Then Exit Sub
        Call GetSig()
    End Sub
	
    Private Sub chkGray_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkGray.CheckStateChanged
        If inh Then Exit Sub
        If FrmInitialize Then Exit Sub
        Call GetSig()
    End Sub
	
    ''' <summary>
    ''' Despite its name, this handler runs on every slider value change and stores the new pin size
    ''' at once.
    ''' </summary>
    Private Sub sldPin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sldPin.ValueChanged
        If inh Then Exit Sub
        If FrmInitialize Then Exit Sub
        Call GetPsz()
    End Sub

    ''' <summary>
    ''' Each time a page is shown, its controls are reloaded from the shared variables, so they
    ''' reflect any value restored or changed elsewhere.
    ''' </summary>
    Private Sub tabDis_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabDis.SelectedIndexChanged
        ' A Static local keeps its value across calls; it records the page index last shown.
        Static SI_SEL_LAST As Short = tabDis.SelectedIndex

        Select Case tabDis.SelectedIndex
            Case 0
                Call SetPrm()
            Case 1
                Call SetSig()
            Case 2
                Call SetPsz()
            Case 3
                Call SetDmd()
            Case 4
                Call SetFig()
        End Select

        SI_SEL_LAST = tabDis.SelectedIndex

    End Sub

    Private Sub txtHatch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHatch.Enter
        Call SelValue(txtHatch)
        ' The text as it stood on entry is saved so that Leave can restore it after an invalid
        ' entry.
        Prst = txtHatch.Text
    End Sub

    Private Sub txtHatch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHatch.Leave
        Dim Dat As Double

        ' Only the integer part is checked. A value such as 1500 would collide with the thousands
        ' offset: SetPrm would show it as 500 with cmbPS index 1.
        Dat = Int(Val(txtHatch.Text))
        ' A zero, negative, unreadable or over-999 spacing beeps and restores the text saved on Enter.
        ' GetPrm still runs afterwards.
        If Dat <= 0 Or Dat > 999 Then
            Call Beep()
            txtHatch.Text = Prst
        End If
        Call GetPrm()

    End Sub

End Class
