' Shows a custom message box whose settings come from shared variables: MSGB_TL for the caption,
' MSGB_MSG for the text and MSGB_NO for the style. Load picks an icon and a button set from bits
' of MSGB_NO, sizes and centers the form, and disables other open forms. A button click writes a
' result code back into the same MSGB_NO and closes the form. FormClosed then re-enables the
' forms.
Option Strict Off
Option Explicit On
Imports Common
Friend Class MSGBX
	
	Private CMD(2) As System.Windows.Forms.Button
	
	Private Sub InitializeButtons()
		CMD(0) = _CMD_0
		CMD(1) = _CMD_1
		CMD(2) = _CMD_2
	End Sub
	
	Private Sub CMD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_0.Click, _CMD_1.Click, _CMD_2.Click
		' Finds which element of CMD raised the event, so one handler serves all three buttons.
		Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD)
        ' The result is chosen by the caption text, so it depends on the texts Load assigned.
        Select Case CMD(Index).Text
            Case "OK"
                MSGB_NO = 1
            Case Common.UpgradeUtility.ResourcesGetString(1828)
                MSGB_NO = 2
            Case Common.UpgradeUtility.ResourcesGetString(2887)
                MSGB_NO = 3
            Case Common.UpgradeUtility.ResourcesGetString(3564)
                MSGB_NO = 4
            Case Common.UpgradeUtility.ResourcesGetString(5124)
                MSGB_NO = 5
            Case Common.UpgradeUtility.ResourcesGetString(1471)
                MSGB_NO = 6
            Case Common.UpgradeUtility.ResourcesGetString(1343)
                MSGB_NO = 7
        End Select
		' Lets pending window messages be processed before the form closes.
		Application.DoEvents()
		Application.DoEvents()
		Me.Close()
	End Sub
	
	Private Sub MSGBX_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'UPGRADE_WARNING: オブジェクト i の既定プロパティを解決できませんでした。 詳細については、ご利用ください: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: オブジェクト j の既定プロパティを解決できませんでした。 詳細については、ご利用ください: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Dim BUT As Short
        Dim i As Object
        Dim j As Object
        Dim R As Short
        InitializeButtons()
		' Sets default captions, which the Select below overwrites per style.
		MSGBX_InitString()
        SetCharset(Me)
        MIRACLE_1.Enabled = False
		' Starts at index 1, so the first open form is skipped here; MIRACLE_1 is disabled
		' separately above.
		For j = 1 To My.Application.OpenForms.Count - 1
			My.Application.OpenForms.Item(j).Enabled = False
		Next j
		' Keeps this form usable in case the loop just disabled it.
		Me.Enabled = True
        SystemUtility.SetWindowPos(Me, SystemUtility.HWND_Flag.HWND_TOPMOST, 0, 0, 0, 0, SystemUtility.SWP_Flag.SWP_NOSIZE Or SystemUtility.SWP_Flag.SWP_NOMOVE Or SystemUtility.SWP_Flag.SWP_SHOWWINDOW)
		Me.Text = " " & MSGB_TL
		MG.Text = MSGB_MSG
		Me.Width = (MG.Left * 2) + MG.Width
		
		' 48 equals 16 Or 32, so later tests override earlier ones: for 49, the IM16, IM32 and
		' IM48 tests all pass and IM48 wins, while 64 overrides everything.
		If (MSGB_NO And 16) = 16 Then
			IMG.Image = IM16.Image
		End If
		If (MSGB_NO And 32) = 32 Then
			IMG.Image = IM32.Image
		End If
		If (MSGB_NO And 48) = 48 Then
			IMG.Image = IM48.Image
		End If
        If (MSGB_NO And 64) = 64 Then
            IMG.Image = IM64.Image
        End If
        ' The low three bits select the button set. For 49 this gives 1, which shows OK plus one
        ' other button.
        j = MSGB_NO And 7
		' Resets MSGB_NO to -1, so closing the form without clicking a button leaves -1 as the
		' result.
		MSGB_NO = -1
		Select Case j
			Case 0
				CMD(0).Text = "OK"
				R = 1
			Case 1
				CMD(0).Text = "OK"
				CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
				R = 2
			Case 2
				CMD(0).Text = Common.UpgradeUtility.ResourcesGetString(2887)
				CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(3564)
				R = 3
				CMD(2).Text = Common.UpgradeUtility.ResourcesGetString(5124)
			Case 3
				CMD(0).Text = Common.UpgradeUtility.ResourcesGetString(1471)
				CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(1343)
				R = 3
				CMD(2).Text = Common.UpgradeUtility.ResourcesGetString(1828)
			Case 4
				CMD(0).Text = Common.UpgradeUtility.ResourcesGetString(1471)
				CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(1343)
				R = 2
			Case 5
				CMD(0).Text = Common.UpgradeUtility.ResourcesGetString(3564)
				CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(1828)
				R = 2
		End Select
		
		' R is the number of visible buttons. Buttons at or beyond R are hidden.
		For i = 0 To 2
			If i < R Then
				CMD(i).Top = MG.Top + MG.Height + 27
			Else
				CMD(i).Visible = False
			End If
		Next i
		
        BUT = CMD(0).Width
		
		Select Case R
			Case 1
				CMD(0).Left = (Me.Width - BUT) / 2
			Case 2
				' Centers two buttons with a 14-pixel gap: with width 300 and BUT 80, the lefts
				' are 63 and 157.
				CMD(0).Left = Me.Width / 2 - 7 - BUT
				CMD(1).Left = Me.Width / 2 + 7
			Case 3
				CMD(1).Left = (Me.Width - BUT) / 2
				CMD(0).Left = CMD(1).Left - BUT - 13
				CMD(2).Left = CMD(1).Left + BUT + 13
		End Select
		
		' The outer height minus the client height gives the frame size, which is then fitted to
		' the bottom of the buttons plus 8.
		Me.Height = Me.Height - Me.ClientRectangle.Height + CMD(0).Top + CMD(0).Height + 8
		' Centers on the screen when MIRACLE_1 is minimized or sits far above the top, and over
		' MIRACLE_1 otherwise.
		If MIRACLE_1.WindowState = System.Windows.Forms.FormWindowState.Minimized Or MIRACLE_1.Top < - 667 Then
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        Else
            Me.Left = MIRACLE_1.Left + ((MIRACLE_1.Width - Me.Width)) / 2
            Me.Top = MIRACLE_1.Top + ((MIRACLE_1.Height - Me.Height)) / 2
        End If
	End Sub
	
	Private Sub MSGBX_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim j As Short
        ' Errors while re-enabling forms are ignored, so the close always finishes.
        On Error Resume Next
        MIRACLE_1.Enabled = True
        For j = 1 To My.Application.OpenForms.Count - 1
            My.Application.OpenForms.Item(j).Enabled = True
        Next j
        MIRACLE_1.Activate()
    End Sub
	
	Private Sub MSGBX_InitString()
		On Error Resume Next
        CMD(0).Text = Common.UpgradeUtility.ResourcesGetString(1471)
        CMD(1).Text = Common.UpgradeUtility.ResourcesGetString(1343)
        CMD(2).Text = Common.UpgradeUtility.ResourcesGetString(1828)
	End Sub
End Class
