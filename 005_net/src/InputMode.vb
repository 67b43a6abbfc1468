' Lets the user view and change how signal and reference names are formed and shown. The settings
' are the per-part fixed flags in NetDef.Npara.Moji_Mode, the zero-padding flag and digit count
' for signal and reference names, and the display size in NetDisp. For L_Model 21 or 22 they also
' include three field lengths in NetDef.Sig_Len. Load copies the shared values into the controls,
' and Cmd1_Click validates every box, restyles Netmain's Lb2 and T2 entries if the display size
' changed, writes the values back and, for those two models, saves the lengths to NetPara2.prm
' before closing. Enter or leaving Txt1 or Txt2 with a valid count, and any change of the Opt5
' buttons, already update the shared values, so closing through Cmd2 does not undo those.
Option Strict Off
Option Explicit On
Friend Class InputMode
	Inherits System.Windows.Forms.Form
	'---------------------------------------------------------------------------------------
	' システム 入力モード設定
	' Module name  : InputMode
	'
	' 機能説明     : 入力モード設定
	'---------------------------------------------------------------------------------------

	Dim F1(2) As System.Windows.Forms.GroupBox
	''' <summary>
	''' F1 and Opt4 alias the designer controls _F1_0 to _F1_2 and _Opt4_0/_Opt4_1; they stay
	''' Nothing until Load fills them, so nothing may use them before that.
	''' </summary>
	Dim Opt4(1) As System.Windows.Forms.RadioButton
	''      最初に決定処理するかのフラグ (1=する、0=しない)
	Dim Fst As Byte = 1

	' 画面サイズ(入力モード選択に呼び出し時）
	Private NetDisp2 As Byte

    Private Sub InputMode_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        ' The arrays must be filled before InitString runs, because it sets captions through F1
        ' and Opt4.
        F1(0) = Me._F1_0
        F1(1) = Me._F1_1
        F1(2) = Me._F1_2

        Opt4(0) = Me._Opt4_0
        Opt4(1) = Me._Opt4_1

        '----- ストリング設定 -----
        InputMode_InitString()

        Dim J As Short
        Dim I As Short


        SetCharset(CType(Me, System.Windows.Forms.Form))


        Fst = 1

        '------- 操作コントロール --------

        ' 信号文字部固定
        If NetDef.Npara.Moji_Mode(0) Then
            Me.Check1.Checked = True
        Else
            Me.Check1.Checked = False
        End If
        If NetDef.Npara.Moji_Mode(1) Then
            Me.Check2.Checked = True
        Else
            Me.Check2.Checked = False
        End If
        If NetDef.Npara.Moji_Mode(2) Then
            Me.Check3.Checked = True
        Else
            Me.Check3.Checked = False
        End If

        ' 信号名数値部桁数
        Me.Txt1.Text = Trim(Str(NetDef.Npara.SigZerolen))

        ' 信号名ゼロフラグ
        If NetDef.Npara.SigZeroflg Then
            ' Assigning 1 to Checked relies on Option Strict Off converting it to True; checking
            ' one button of a pair clears the other.
            Me.Opt4(0).Checked = 1
        Else
            Me.Opt4(1).Checked = 1
        End If

        ' 参照名数値部桁数
        Me.Txt2.Text = Trim(Str(NetDef.Npara.RefZerolen))

        ' 参照名ゼロフラグ
        If NetDef.Npara.RefZeroflg Then
            Me._Opt6_0.Checked = 1
        Else
            Me._Opt6_1.Checked = 1
        End If

        Fst = 0

        ' 初期位置の設定

        Me.Top = 310
        ' Top is fixed at 310, and Left places the form's right edge at an x equal to Netmain's
        ' width.
        Me.Left = Netmain.Width - Me.Width

        ' 信号名表示サイズの大きさを離しておく変数
        NetDisp2 = NetDisp

        ' NetDisp2 keeps the size in force at load so Cmd1_Click can tell whether the name labels
        ' need restyling; setting Opt5_0 or Opt5_1 here can raise their CheckedChanged handlers,
        ' which write NetDisp.
        If (NetDisp = 0) Then
            Me.Opt5_0.Checked = True
        Else
            Me.Opt5_1.Checked = True
        End If

        ' For models 21 and 22 the three length boxes and their labels are shown and editable;
        ' otherwise the boxes are still filled but disabled, so the digit-count checks in
        ' Cmd1_Click compare against the stored lengths.
        If NetDef.L_Model = 21 Or NetDef.L_Model = 22 Then
            Me.Label2.Visible = True
            Me.Label3.Visible = True
            Me.Label4.Visible = True
            For J = 0 To 2
                Me.Txt3(J).Text = Trim(Str(NetDef.Sig_Len(J)))
                Me.Txt3(J).Visible = True
            Next
        Else
            Me.Label2.Enabled = False
            Me.Label3.Enabled = False
            Me.Label4.Enabled = False
            For I = 0 To 2
                Me.Txt3(I).Text = Trim(Str(NetDef.Sig_Len(I)))
                Me.Txt3(I).Enabled = False
            Next
        End If

    End Sub

	''' <summary>
	''' Puts Txt1 into an exclusive edit: Cmd1 and the three frames stay disabled until Enter in
	''' Txt1 or Txt2 accepts a count of 2 to 15, and selecting the whole text lets the first digit
	''' typed replace the old value.
	''' </summary>
	Private Sub Lb1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' F2
		Cmd1.Enabled = False
		F1(0).Enabled = False
		F1(1).Enabled = False
		F1(2).Enabled = False
		Txt1.Text = Trim(Str(NetDef.Npara.SigZerolen))
		Txt1.Visible = True
		Txt1.SelectionStart = 0
		Txt1.SelectionLength = Len(Txt1.Text)
		Txt1.Focus()
	End Sub

	''' <summary>
	''' Only digits, backspace (8), Enter (13) and code 16 pass; any other key is set to 0 and
	''' marked handled so it never reaches the box.
	''' </summary>
	Private Sub Txt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim num As Short

		If KeyAscii <> 8 And KeyAscii <> 13 And KeyAscii <> 16 Then
			If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then
				KeyAscii = 0
			End If
		End If

		' On Enter the length is checked first, so "123" is refused before its value is read; then
		' Val must give 2 to 15, e.g. "08" stores 8, while "1" or an empty box (Val gives 0) shows
		' the message and leaves SigZerolen unchanged.
		If KeyAscii = 13 Then
			Dim A_string As String = Txt1.Text
			If Len(A_string) > 2 Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Else
				num = Val(Txt1.Text)
				If num < 2 Or num > 15 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				Else
					NetDef.Npara.SigZerolen = num
					Cmd1.Enabled = True
					F1(0).Enabled = True
					F1(1).Enabled = True
					F1(2).Enabled = True
				End If
			End If
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub InputMode_InitString()
		' On Error Resume Next lets each remaining caption be set even if one resource lookup or
		' control access fails.
		On Error Resume Next

		'----- 入力モード設定 -----
		Me.Text = Common.UpgradeUtility.ResourcesGetString(3247)

		'----- F1 -----
		Opt4(0).Text = Common.UpgradeUtility.ResourcesGetString(3111)
		Opt4(1).Text = Common.UpgradeUtility.ResourcesGetString(3112)
		Lb0.Text = Common.UpgradeUtility.ResourcesGetString(3151)
		ToolTip1.SetToolTip(Lb0, Common.UpgradeUtility.ResourcesGetString(3151))
		Cmd1.Text = Common.UpgradeUtility.ResourcesGetString(5866)

		'----- F2 -----
		F1(0).Text = Common.UpgradeUtility.ResourcesGetString(3086)
		Check1.Text = Common.UpgradeUtility.ResourcesGetString(4843)
		F1(1).Text = Common.UpgradeUtility.ResourcesGetString(6286)
		Check2.Text = Common.UpgradeUtility.ResourcesGetString(4843)
		F1(2).Text = Common.UpgradeUtility.ResourcesGetString(5442)
		Check3.Text = Common.UpgradeUtility.ResourcesGetString(4843)

		'----- ガイドメッセージ -----
		Label1.Item(2).Text = Common.UpgradeUtility.ResourcesGetString(656)
		Label1.Item(1).Text = Common.UpgradeUtility.ResourcesGetString(655)
		Label1.Item(0).Text = Common.UpgradeUtility.ResourcesGetString(342)

		'-----  文字列表示機能 -----  1997/01/13
		Me.Opt5_0.Text = Common.UpgradeUtility.ResourcesGetString(5022)
		Me.Opt5_1.Text = Common.UpgradeUtility.ResourcesGetString(9118)
		F3.Text = Common.UpgradeUtility.ResourcesGetString(9120)
		ToolTip1.SetToolTip(Opt5_0, Common.UpgradeUtility.ResourcesGetString(9116))
		ToolTip1.SetToolTip(Opt5_1, Common.UpgradeUtility.ResourcesGetString(9117))

		F2.Text = Common.UpgradeUtility.ResourcesGetString(3086)
		F4.Text = Common.UpgradeUtility.ResourcesGetString(3806)

		_Opt6_0.Text = Common.UpgradeUtility.ResourcesGetString(9493)
		_Opt6_1.Text = Common.UpgradeUtility.ResourcesGetString(9494)

		Lb1.Text = Common.UpgradeUtility.ResourcesGetString(3151)
		ToolTip1.SetToolTip(Lb1, Common.UpgradeUtility.ResourcesGetString(3151))
	End Sub


	''' <summary>
	''' The checks run in order, and each failure shows a message, focuses the offending box and
	''' returns before anything is saved, so the settings written below change only when every check
	''' passes.
	''' </summary>
	Private Sub Cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd1.Click
		Dim n As Integer

		' 数値部桁数の範囲確認
		If Len(Txt1.Text) > 2 OrElse Val(Txt1.Text) < 2 OrElse Val(Txt1.Text) > 15 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Txt1.Focus()
			Exit Sub
		End If
		If Len(Txt2.Text) > 2 OrElse Val(Txt2.Text) < 2 OrElse Val(Txt2.Text) > 15 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Txt2.Focus()
			Exit Sub
		End If
		If NetDef.L_Model = 21 Or NetDef.L_Model = 22 Then
			' Check_Len returns True on failure after showing its own message and focusing the
			' box; OrElse stops at the first failing length, so only one message appears.
			If Check_Len(0) OrElse Check_Len(1) OrElse Check_Len(2) Then Exit Sub
		End If

		' The limits are checked against the values in the text boxes, which are stored below. The
		' zero-padded digit count must be less than the field length, so 8 digits with a signal
		' name length of 8 is refused.
		If Val(Txt1.Text) >= Val(Txt3(0).Text) Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(10226), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Txt1.Focus()
			Exit Sub
		End If
		If Val(Txt2.Text) >= Val(Txt3(1).Text) Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(10227), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Txt2.Focus()
			Exit Sub
		End If

		Dim u As Integer
		Dim j As Integer

		'表示サイズが変更されたら
		If NetDisp2 <> NetDisp Then
			' Size 0 gives alignment code 1 and 12-point text, any other size gives alignment code
			' 4 and 10-point text; New Font with only a family name and size yields a
			' regular-style font.
			NetDisp2 = NetDisp
			If NetDisp = 0 Then
				u = 1
				j = 12
			Else
				u = 4
				j = 10
			End If
			' Each of the Hcnt name entries is restyled, and each T2 entry shares the same font
			' object as its Lb2 entry.
			For n = 0 To (NetDef.Hcnt - 1)
				Netmain.Lb2(n).TextAlign = u
				Netmain.Lb2(n).Font = New Font(Netmain.Lb2(n).Font.FontFamily.Name, j)
				Netmain.T2(n).Font = Netmain.Lb2(n).Font
			Next
		End If

		'----- 文字列表示モード設定 -----

		' 信号文字部の修正
		If Check1.Checked = True Then
			' Checkbox states become 1 or 0 in Moji_Mode, the same values Load tests to tick them.
			NetDef.Npara.Moji_Mode(0) = 1
		Else
			NetDef.Npara.Moji_Mode(0) = 0
		End If
		If Check2.Checked = True Then
			NetDef.Npara.Moji_Mode(1) = 1
		Else
			NetDef.Npara.Moji_Mode(1) = 0
		End If
		If Check3.Checked = True Then
			NetDef.Npara.Moji_Mode(2) = 1
		Else
			NetDef.Npara.Moji_Mode(2) = 0
		End If

		' 信号名ゼロフラグの修正
		If _Opt4_0.Checked Then
			NetDef.Npara.SigZeroflg = 1
		Else
			NetDef.Npara.SigZeroflg = 0
		End If

		' 信号名数値部桁数の修正
		n = Val(Txt1.Text)
		' CByte cannot overflow here because the range checks above limit both counts to 2 to 15.
		NetDef.Npara.SigZerolen = CByte(n)

		' 参照名ゼロフラグの修正
		If _Opt6_0.Checked Then
			NetDef.Npara.RefZeroflg = 1
		Else
			NetDef.Npara.RefZeroflg = 0
		End If

		' 参照名数値部桁数の修正
		n = Val(Txt2.Text)
		NetDef.Npara.RefZerolen = CByte(n)


		If NetDef.L_Model = 21 Or NetDef.L_Model = 22 Then
			Dim Rep As Common.FileUtility.ReportOut
			' The shared NetDef.Fnm is overwritten with this path. The file gets one line per
			' length box in order 0 to 2, and Sig_Len is updated from the same text as it is
			' written; Finally closes and disposes the writer even if a write throws.
			NetDef.Fnm = Common.PathUtility.SYS_DIR + "NetPara2.prm"
			Rep = New Common.FileUtility.ReportOut(NetDef.Fnm, False)
			Dim S As String
			Try
				For n = 0 To 2
					S = Trim(Str(Txt3(n).Text))
					Rep.WriteLine(S)
					NetDef.Sig_Len(n) = CShort(Val(S))
				Next
			Finally
				Rep.Close()
				Rep.Dispose()
			End Try
		End If

		' Reached only after all checks pass, so Cmd2 is the only way out while a value is
		' invalid.
		Me.Close()

	End Sub

	' 追加（画面表示サイズ）
	Private Sub Opt5_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opt5_0.CheckedChanged
		' CheckedChanged fires both when a button becomes checked and when it is cleared, so each
		' handler writes NetDisp on either change, and the value takes effect at once rather than
		' waiting for Cmd1.
		NetDisp = 0
	End Sub

	Private Sub Opt5_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opt5_1.CheckedChanged
		NetDisp = 1
	End Sub

	''' <summary>
	''' Same checks as Enter in Txt1_KeyPress, run when focus leaves; it stores a valid count but
	''' does not re-enable Cmd1 or the frames.
	''' </summary>
	Private Sub Txt1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt1.LostFocus
		Dim num As Integer

		Dim A_string As String = Txt1.Text
		If Len(A_string) > 2 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If
		num = CInt(Val(Txt1.Text))    ' 数値を求める
		If num < 2 Or num > 15 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Else
			NetDef.Npara.SigZerolen = CByte(num)
		End If
	End Sub

	''' <summary>
	''' Same key filter and Enter handling as Txt1_KeyPress, storing RefZerolen instead; a valid
	''' Enter here also re-enables Cmd1 and the frames.
	''' </summary>
	Private Sub Txt2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Dim num As Short

		If KeyAscii <> 8 And KeyAscii <> 13 And KeyAscii <> 16 Then
			If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then
				KeyAscii = 0
			End If
		End If

		If KeyAscii = 13 Then
			Dim A_string As String = Txt2.Text
			If Len(A_string) > 2 Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Else
				num = Val(Txt2.Text)
				If num < 2 Or num > 15 Then
					MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				Else
					NetDef.Npara.RefZerolen = num
					Cmd1.Enabled = True
					F1(0).Enabled = True
					F1(1).Enabled = True
					F1(2).Enabled = True
				End If
			End If
		End If

		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Leaving Txt2 with a value of 2 to 15 stores it to RefZerolen at once; anything else only
	''' shows the message.
	''' </summary>
	Private Sub Txt2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt2.LostFocus
		Dim num As Integer

		Dim A_string As String = Txt2.Text
		If Len(A_string) > 2 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If
		num = CInt(Val(Txt2.Text))    ' 数値を求める
		If num < 2 Or num > 15 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(6678), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Else
			NetDef.Npara.RefZerolen = CByte(num)
		End If
	End Sub


	''' <summary>
	''' Escape (27) empties the box, and Enter moves focus to the next length box, or to Cmd1 after
	''' the third, e.g. Enter in box 2 gives Index 3 and focuses Cmd1; in both cases the key itself
	''' still reaches the box.
	''' </summary>
	Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
		Dim Index As Short = Txt3.GetIndex(eventSender)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		If KeyAscii = 27 Then
			Txt3(Index).Text = ""
			GoTo TXxxx
		End If

		If KeyAscii <> 8 And KeyAscii <> 13 And KeyAscii <> 16 Then
			If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then
				KeyAscii = 0
				GoTo TXxxx
			End If
		End If

		If KeyAscii = 13 Then
			Index = Index + 1
			If Index > 2 Then
				Cmd1.Focus()
			Else
				Txt3(Index).Focus()
			End If
			GoTo TXxxx
		End If
TXxxx:
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd2.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Returns True when box n is invalid, after showing a message and focusing it. Text longer
	''' than two characters is refused as it stands; otherwise the value must be 3 to 31 for box 0,
	''' 2 to 15 for box 1 and 2 to 7 for box 2. An out-of-range value, including an empty box, is
	''' replaced by the upper bound, e.g. "9" in box 2 becomes "7"; any n other than 0 to 2 passes.
	''' </summary>
	Private Function Check_Len(ByVal n As Short) As Boolean
		Dim num As Integer
		Dim cc As Boolean = True

        If Len(Txt3(n).Text) > 2 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(10220), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Txt3(n).Focus()
            Return cc
        End If
        num = CInt(Val(Txt3(n).Text))
        If n = 0 Then
            If num < 3 Or num > 31 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(10220) & " " & Common.UpgradeUtility.ResourcesGetString(10221), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                Txt3(0).Text = "31"
                Txt3(0).Focus()
                Return cc
            End If
        ElseIf n = 1 Then
            If num < 2 Or num > 15 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(10220) & " " & Common.UpgradeUtility.ResourcesGetString(10221), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                Txt3(1).Text = "15"
                Txt3(1).Focus()
                Return cc
            End If
        ElseIf n = 2 Then
            If num < 2 Or num > 7 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(10220) & " " & Common.UpgradeUtility.ResourcesGetString(10221), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                Txt3(2).Text = "7"
                Txt3(2).Focus()
                Return cc
            End If
        End If
        cc = False
        Return cc
	End Function

    ''' <summary>
    ''' Leaving a length box runs the same check; the result is ignored here, but an out-of-range
    ''' value is already reset to its upper bound before Cmd1_Click sees it.
    ''' </summary>
    Private Sub _Txt3_0_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Txt3_0.LostFocus
        Check_Len(0)

    End Sub

    Private Sub _Txt3_1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Txt3_1.LostFocus
        Check_Len(1)

    End Sub

    Private Sub _Txt3_2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Txt3_2.LostFocus
        Check_Len(2)

    End Sub
End Class
