' Sets up a small command form whose single visible panel depends on PTN_SubCmd, sizes and places
' the window, and marks mini window slot 36 shown. Closing reverses that, and for sub-command 109
' it saves the resolution and output layer to the view configuration. The buttons close the form,
' clear entries, or run the area calculation with the stored bmres and outlay. CheckHole builds
' land records. It finds the index entry whose L_ZOK is 22 and prepares entry 272 and the lookup
' tables through SetIndex. It then walks that entry's records and calls MakeLand, which keeps a
' static last DC code that CheckHole resets before the loop.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmPTN_ETC
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Resets the shared lnddt record, which SetIndex later fills and MakeLand reuses; Load calls
	''' this first.
	''' </summary>
	Private Sub Initialize()
        lnddt.Initialize()
	End Sub

	''' <summary>
	''' Builds a string from at most j bytes and stops at the first zero byte; for example, bytes
	''' 65,66,0,67 with j=4 give "AB".
	''' </summary>
	Private Function BtoSTR(ByRef B() As Byte, ByRef j As Short) As String
		Dim s As String
		Dim i As Short
		s = ""
		For i = 0 To j - 1
			If B(i) = 0 Then Exit For
			s = s & Chr(B(i))
		Next 
		BtoSTR = s
	End Function
	''' <summary>
	''' Fills lay(0) and lay(1) from the two layer combos, whose items start with "number:", so "3:
	''' Inner" yields 3; a combo with no selection yields 0.
	''' </summary>
	Public Sub GetLayers(ByRef lay() As Short)
		Dim i As Short
		Dim str1 As String
		For i = 0 To 1
			If cmbLay(i).SelectedIndex = -1 Then
				lay(i) = 0
			Else
                str1 = VB6.GetItemString(cmbLay(i), cmbLay(i).SelectedIndex)
				str1 = Trim(Strings.Left(str1, InStr(str1, ":") - 1))
				lay(i) = Val(str1)
			End If
		Next 
	End Sub
	''' <summary>
	''' Cases 0 and 1 show the same resource text; -1 or any other value clears the label, which is
	''' how cmbLy_Leave removes the hint.
	''' </summary>
	Private Sub DispMsg(ByRef NO As Short)

		'メッセージを表示
		Select Case NO
			Case 0
                lblMsg.Text = UpgradeUtility.ResourcesGetString(8386)
			Case 1
                lblMsg.Text = UpgradeUtility.ResourcesGetString(8386)
			Case 2
                lblMsg.Text = UpgradeUtility.ResourcesGetString(8387)
			Case 3
                lblMsg.Text = UpgradeUtility.ResourcesGetString(9403)
			Case Else
				lblMsg.Text = ""
		End Select
	End Sub
	Private Sub DispPCBSpec()
		' pcbi(0) and pcbi(1) are held in tenths, so 125 shows as "12.5"; pcbi(2) is used directly
		' as the combo index.
		txtIn(0).Text = VB6.Format(pcbi(0) / 10, "##0.0")
		txtIn(1).Text = VB6.Format(pcbi(1) / 10, "##0.0")
		cmbLy.SelectedIndex = pcbi(2)
		txtIn(3).Text = VB6.Format(pcbi(3), "##0")
	End Sub

	Private Sub cmbLy_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Skipped while Load runs, so setting up the combo does not overwrite pcbi(2).
		If IsInitializing Then Exit Sub
		pcbi(2) = cmbLy.SelectedIndex
	End Sub

    Private Sub cmbLy_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        DispMsg(2)
    End Sub

    Private Sub cmbLy_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter moves focus to txtIn(3), and the key is swallowed by zeroing it and setting
        ' Handled.
        If (KeyAscii = 13) Then
            txtIn(3).Focus()
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

	
    Private Sub cmbLy_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		DispMsg(-1)
    End Sub
    Private Sub cmdEntryClr_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEntryClr.Click
        ' True for sub-commands 102–106 and 108–109, which close without clearing; the others
        ' clear entries, and 107 also closes afterwards.
        If Not (PTN_SubCmd < 102 Or PTN_SubCmd > 106) Or _
           Not (PTN_SubCmd < 108 Or PTN_SubCmd > 109) Then
            'メニュー入力時の各種指示値等をクリアせずに初期設定画面を閉じる
            Me.Close()
            Exit Sub
        End If
        EntryClear()
        If PTN_SubCmd = 107 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the layer and DCD of the referenced TF_DT record only when fid is 0 and its type is
    ''' 1, 9 or 10; otherwise ly is 0 and cd is left unchanged.
    ''' </summary>
    Private Sub CHK(ByRef ly As Short, ByRef cd As Short, ByRef rp As RecTbl)
        ly = 0
        If rp.fid <> 0 Then Exit Sub
        If TF_DT(rp.bsr).typ = 9 Or _
           TF_DT(rp.bsr).typ = 10 Or _
           TF_DT(rp.bsr).typ = 1 Then
            ly = TF_DT(rp.bsr).L
            cd = TF_DT(rp.bsr).DCD
        End If
    End Sub

	Private Sub cmdLineCut_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLineCut.Click
		' Only sub-command 109 runs the area calculation, using the resolution and output layer
		' kept by this form.
		If PTN_SubCmd = 109 Then
            CalcPatArea(bmres, 0, outlay)
        End If
    End Sub

	Private Sub frmPTN_ETC_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Modifier flags sit above bit 16 of KeyData, so dividing by &H10000 gives 1 for Shift, 2
		' for Ctrl and 4 for Alt; Ctrl+A gives 2.
		Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Keys reach key_in_proc only for sub-command 107 or for values below 100 other than 20
        ' and 21.
        If PTN_SubCmd >= 100 And PTN_SubCmd <> 107 Then Exit Sub
        If PTN_SubCmd = 21 Then Exit Sub
		If PTN_SubCmd = 20 Then Exit Sub

		key_in_proc(KeyCode, Shift)
	End Sub

    Private Sub frmPTN_ETC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim topY, lftX, wid, hgt As Short
        Dim fra As System.Windows.Forms.Control
        ' Stays set until the end of Load so the cmbLy change handler ignores population events.
        IsInitializing = True
        Initialize()
        frmPTN_ETC_InitString()
        Call SetCharset(Me)

        ' Every panel is first made borderless and hidden, so only the one chosen below ends up
        ' visible.
        fraCmd.BorderStyle = 0
        fraLays.BorderStyle = 0 : fraLays.Visible = False
        fraSwap.BorderStyle = 0 : fraSwap.Visible = False
        fraModel.BorderStyle = 0 : fraModel.Visible = False
        fraZip.BorderStyle = 0 : fraZip.Visible = False
        fraLStatus.BorderStyle = 0 : fraLStatus.Visible = False
        fraCurve.BorderStyle = 0 : fraCurve.Visible = False
        fraCost.BorderStyle = 0 : fraCost.Visible = False
        fraDebugDRC.BorderStyle = 0 : fraDebugDRC.Visible = False
        fraBitmap.BorderStyle = 0 : fraBitmap.Visible = False
        fraMakePat.BorderStyle = 0 : fraMakePat.Visible = False
        fraBundle.BorderStyle = 0 : fraBundle.Visible = False
        fraBeta.BorderStyle = 0 : fraBeta.Visible = False
        fraOrder.BorderStyle = 0 : fraOrder.Visible = False
        fraCalPat.BorderStyle = 0 : fraCalPat.Visible = False

        Dim i As Integer
        Select Case PTN_SubCmd
            Case 109                                   '算出項目選択
                ' The first, fixed item is selected by default; a source whose layer equals outlay
                ' replaces that selection, and the last match wins.
                With cmbOLay
                    .Items.Clear()
                    .Items.Add(UpgradeUtility.ResourcesGetString(8788))
                    .SelectedIndex = 0
                    For i = 1 To SOU_NO_MAX
                        .Items.Add(ACT_SOU_NAME(i))
                        If GetLayer(ACT_SOU_NAME(i)) = outlay Then .SelectedIndex = .Items.Count - 1
                    Next i
                End With
                fra = fraCalPat
                Me.Text = UpgradeUtility.ResourcesGetString(8769)
                txtPrec.Text = CStr(bmres)
                cmdEntryClr.Text = UpgradeUtility.ResourcesGetString(1828)
                cmdLineCut.Text = UpgradeUtility.ResourcesGetString(525)
                fraCalPat.Visible = True
                Call SetZC(fra, 1)
        End Select
        ' The chosen panel goes to the top left with the command panel centred beneath it; the
        ' window size adds the border and title sizes plus 4 pixels.
        fra.Top = 0
        fra.Left = 0
        fra.Visible = True
        fraCmd.Top = fra.Bottom
        fraCmd.Left = fra.Left + (fra.Width - fraCmd.Width) / 2
        wid = fra.Width + Me.Width - Me.ClientRectangle.Width
        hgt = fra.Height + fraCmd.Height + Me.Height - Me.ClientRectangle.Height + 4
        Select Case PTN_SubCmd
            Case 16, 17, 18, 19, 20, 21, 22, 107
                ' CInt(True) is -1, so subtracting Height*CInt(Visible) adds the heights of ue and
                ' MainMenu1 only when they are visible; the form's right edge lands HBAR's width
                ' left of yoko.
                topY = MIRACLE_1.Top + MIRACLE_1.Height - MIRACLE_1.ClientRectangle.Height - MIRACLE_1.ue.Height * CInt(MIRACLE_1.ue.Visible) - MIRACLE_1.MainMenu1.Height * CInt(MIRACLE_1.MainMenu1.Visible)
                lftX = MIRACLE_1.Left + MIRACLE_1.yoko.Left - MIRACLE_1.HBAR.Width - wid
            Case 100, 101, 102, 103, 104, 105, 106, 108, 109
                ' Centres the form on the primary screen.
                topY = (Screen.PrimaryScreen.Bounds.Height - hgt) / 2
                lftX = (Screen.PrimaryScreen.Bounds.Width - wid) / 2
        End Select
        SetBounds(lftX, topY, wid, hgt)
        ' FormClosed sets this slot back to Hide.
        mini_win_ON(36) = ShowStatus.Show
        IsInitializing = False

    End Sub
	''' <summary>
	''' Sets the form height to obj's height plus the command panel's height, or 0 when fg is 0,
	''' plus the border and 4 pixels; the width is not touched.
	''' </summary>
	Sub SetZC(ByRef obj As Object, ByRef fg As Short)
		Dim y As Short
        With fraCmd
            If fg <> 0 Then
                .Visible = True : y = .Height
            Else
                .Visible = False : y = 0
            End If
        End With
        With Me
            .Height = obj.Height + y + Me.Height - Me.ClientRectangle.Height + 4
        End With
	End Sub
    Private Sub frmPTN_ETC_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		'UPGRADE_WARNING: Form イベント frmPTN_ETC.Deactivate はアクティブ化解除で発生しません。 詳細については、ヘルプを参照してください。"6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"
		mini_win_ON(36) = ShowStatus.Hide
		Dim pre_cmd As Short = 0
		' When no sub-command is active, PTN_PreCmd stands in for the Select below and PTN_SubCmd
		' is put back to 0 afterwards.
		If PTN_SubCmd = 0 Then
			PTN_SubCmd = PTN_PreCmd
			pre_cmd = 1
		End If

        Select Case PTN_SubCmd
            Case 109
                ' The values are stored as strings; MENU_code 999 then refreshes the menu name and
                ' the message line.
                SubFileLyoutModule.Config().View().CopperRes = CStr(bmres)
                SubFileLyoutModule.Config().View().OutwardLay = CStr(outlay)
                MENU_code = 999
                MENU_NAME_DISP()
                MSG_DISP(999)
        End Select
		If pre_cmd <> 0 Then PTN_SubCmd = 0
    End Sub
	Private Sub SetText(ByRef s As String)
		' Grows txtBuf by one per call; txtLine is both the count and the next free slot.
		ReDim Preserve txtBuf(txtLine)
		txtBuf(txtLine) = s
		txtLine = txtLine + 1
	End Sub
    Private Sub SelValue(ByRef obj As System.Windows.Forms.TextBox)
		Dim i As Short
        ' Text that is only spaces is cleared; otherwise the selection starts at 0 and spans the
        ' trimmed length.
        i = Len(Trim(obj.Text))     '保持する現在の選択範囲の位置
        If i = 0 Then
            obj.Text = ""
        Else
            obj.SelectionStart = 0
            obj.SelectionLength = i
        End If
    End Sub

	' 枠の所属スタック及びＤＣ拡大
    Private Sub SetIndex()
        ' Rebuilds the reverse lookups dcdid (DC code to DC_TBL row) and stkid (stack code to
        ' ST_TABL row), then writes lnddt with a PUB1 field block through PUTFIELD_TFDT.
        Dim pub As PUB1
        pub = New PUB1
        pub.Initialize()

        Dim i, k As Short
        Dim ldvio(64) As Short
        For i = 0 To 32000
            dcdid(i) = 0
        Next
        For i = 0 To 10000
            stkid(i) = 0
        Next
        For i = 1 To DC_TBL(0).cd
            dcdid(DC_TBL(i).cd) = i
        Next
        For i = 1 To ST_TABL(0).SCD
            stkid(ST_TABL(i).SCD) = i
        Next
        For k = 1 To 64         'Get Def Layer (Via Only)
            ldvio(k) = 0
        Next k
        ' Marks the plane numbers used by index entries with flg 1 and POJ 2; those planes get 2
        ' in pub.L, and the rest get 3.
        For i = 1 To 255
            ' Via 用に同じ番号を許容する
            If TF_IX(i).flg = 1 And _
             TF_IX(i).POJ = 2 Then
                ldvio(TF_IX(i).PNo) = 1
            End If
        Next i

        With lnddt
            .flg = 1        'FILE ID///////////////////////////
            .IID = 8       'FILE ID// //////////////////////////
            .L = 272    'LAYER // //////////////////////////
            .GNO = 0
            .RID = 1       'ZOKUSEI// //////////////////////////
            .typ = 13
            .POJ = 1
            .SGN = 0        'etc// //////////////////////////
            .DCD = 0
            .Lzok = 0
            .HZOK = 0
            .psg = 0
        End With
        ' pub.L(1) holds the plane count, and one flag per plane follows from L(2); with PNo 4,
        ' planes 1–3 fill L(2)–L(4).
        pub.R(0) = 0
        pub.R(1) = 0
        pub.L(0) = 1
        pub.L(1) = PL_TBL(0).PNo - 1
        For i = 1 To PL_TBL(0).PNo - 1
            If ldvio(i) <> 0 Then
                pub.L(1 + i) = 2
            Else
                pub.L(1 + i) = 3
            End If
        Next i
        pub.L(66) = -1
        pub.c(0) = 0

        PUTFIELD_TFDT(lnddt, pub)

    End Sub

	Private Sub MakeLand(ByRef cd As Short, ByRef cx As Double, ByRef cy As Double)
		' 枠の所属スタック及びＤＣ拡大
		Static bl As Short
		Dim i, k As Short
		Dim stno As Short
		Dim bf As Boolean
		Dim ep As Single
		Dim cnt As Short

		If (cd = 0) Then
			bl = 0
			Exit Sub
		End If
        lnddt.R(0) = cx
        lnddt.R(1) = cy

		' For the same code as the previous call, lnddt.DCD still holds the stack chosen then, so
		' only the position changes.
		If (cd = bl) Then
			TFDT = lnddt
			ep = TF_IX(272).EP
			cnt = TF_IX(272).CNT
            TFDT_set(ep, cnt, 0)
			DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(272, ep, cnt, 0)
			Exit Sub
		End If

		bl = cd

		' 既にスタックに存在していればそれを、なければ新しく追加する
		For i = 1 To ST_TABL(0).SCD
			If (ST_TABL(i).DC(7) = bl) Then
				bf = False
				For k = 0 To 6
					If (ST_TABL(i).DC(k) <> 0) Then
						bf = True : Exit For
					End If
				Next k
				If (Not bf) Then
					stno = ST_TABL(i).SCD
					Exit For
				End If
			End If
		Next i

		' The loop ran out without a match, so the lowest number unused in stkid gets a new stack
		' with only DC(7) set, and stkid is updated so later searches skip it.
		If (i > ST_TABL(0).SCD) Then

			For stno = 1 To 10000
				If (stkid(stno) = 0) Then Exit For
			Next stno

			Dim dc(8) As Short

			For k = 0 To 6
				dc(k) = 0
			Next k
			dc(7) = bl

			DataSetLibrary.DataSet.ActiveBoardFile().Stack.Add(stno, dc, 0)
			stkid(stno) = ST_TABL(0).SCD
		End If

		lnddt.DCD = stno
		TFDT = lnddt
		' Entry 272's EP and CNT are passed by reference to TFDT_set, and the updated values are
		' written back through SetEP_CNT.
		ep = TF_IX(272).EP
		cnt = TF_IX(272).CNT
        TFDT_set(ep, cnt, 0)
		DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(272, ep, cnt, 0)

	End Sub
	Private Sub CheckHole()
		Dim j As Integer
		Dim i, k As Short

        ' Runs only when entry 272 holds no records yet and the entry with L_ZOK 22 holds some.
        If (TF_IX(272).flg And _
           TF_IX(272).SP < TF_IX(272).EP) Then Exit Sub

        For i = 1 To 255
            If (TF_IX(i).L_ZOK = 22) Then Exit For
        Next i
        If (i > 255) Then Exit Sub

        If (TF_IX(i).flg = 0 Or _
          TF_IX(i).SP >= TF_IX(i).EP) Then Exit Sub

        ' The order matters: entry 272 is set up, SetIndex fills lnddt and the lookups, and
        ' MakeLand(0) clears the static code so the first land looks up its stack.
        DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(272)
        SetIndex()

        ' 基板外形の拡大
		MakeLand(0, 0, 0)

        For j = TF_IX(i).SP To TF_IX(i).EP - 1
            If (TF_DT(j).flg <> 0) Then
                If (TF_DT(j).IID = 9) Then
                    ' An IID 9 record holds a jump target in R(0); j is set one lower because Next
                    ' adds 1.
                    j = TF_DT(j).R(0) - 1
                ElseIf (TF_DT(j).typ = 2) Then
                    ' ＤＣ拡大
                    k = dcdid(TF_DT(j).DCD)
                    If (k <> 0) Then
                        With DC_TBL(k)
                            Select Case .typ
                                Case 2, 5, 6 : GoTo NEXT_J
                                Case Else
                            End Select
                        End With
                        MakeLand(TF_DT(j).DCD, TF_DT(j).R(0), TF_DT(j).R(1))
                    End If
                End If
            End If
NEXT_J:
        Next j
	End Sub

End Class
