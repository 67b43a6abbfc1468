' Handles the scroll bars and the button row that switch the display kind, toggle modes, clear
' data and open popup frames on this form. Most handlers first check Delf, Kexe and Dcnt (or Tend)
' and return early when the form is busy or empty, and many call Reset_Renamed before changing
' state. After a mode change, the current selection is redrawn by calling Lb2_Click, Lb3_Click or
' Lb4_Click, chosen by Click_Renamed with Isave as the index. Popup frames are placed by
' converting pixels to twips, adding or subtracting offsets, and converting back. While a popup
' shows, F1 and F2 (and sometimes F11 and F14) are disabled.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Stores the new top position in TOPSYU and redraws through SIGATTR_Disp. VS2_Scroll calls
    ''' this only on EndScroll, so dragging VS2 redraws nothing until the thumb is released.
    ''' </summary>
    Private Sub VS2_Change(ByVal newScrollValue As Integer) '画面上部の項目表示シフト
        TOPSYU = newScrollValue
        SIGATTR_Disp()
    End Sub
	''' <summary>
	''' Step clicks and thumb tracking go to VS1_Scroll_Renamed while the bar moves, and only
	''' EndScroll reaches VS1_Change. Other event types, such as First, Last and ThumbPosition,
	''' match no case and are ignored.
	''' </summary>
	Private Sub VS1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS1.Scroll
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.SmallDecrement, System.Windows.Forms.ScrollEventType.SmallIncrement, System.Windows.Forms.ScrollEventType.LargeDecrement, System.Windows.Forms.ScrollEventType.LargeIncrement
                VS1_Scroll_Renamed(eventArgs.NewValue)
			Case System.Windows.Forms.ScrollEventType.ThumbTrack
                VS1_Scroll_Renamed(eventArgs.NewValue)
			Case System.Windows.Forms.ScrollEventType.EndScroll
                VS1_Change(eventArgs.NewValue)
		End Select
	End Sub
	
	Private Sub VS2_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS2.Scroll
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				VS2_Change(eventArgs.NewValue)
		End Select
	End Sub
	
    ''' <summary>
    ''' Calls Initialize on CSYS, Npara and DataF, in that order.
    ''' </summary>
    Private Sub Initialize()

        CSYS.Initialize()
        Npara.Initialize()
        DataF.Initialize()

    End Sub
	
	''' <summary>
	''' Flips Key between 0 and 1 and swaps the caption to match. Any nonzero Key counts as True, so
	''' a Key of 2 also becomes 0. Nothing changes while delete mode (Delf = 1) or Kexe is active.
	''' </summary>
	Private Sub _Cmd12_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd12_0.Click
		If Delf = 1 Or Kexe <> 0 Then
			Exit Sub
		End If
		If Key Then
			Cmd12(0).Text = ResourcesGetString(5035)
			' 次へ
			Key = 0
		Else
			Cmd12(0).Text = ResourcesGetString(5654)
			' 前へ
			Key = 1
		End If
		' Redraws the last clicked entry so the new Key takes effect. When Click_Renamed is 0,
		' nothing is redrawn.
		Select Case Click_Renamed
			Case 1
				Lb2_Click(Lb2(Isave), New System.EventArgs())
			Case 2
				Lb3_Click(Lb3(Isave), New System.EventArgs())
			Case 3
				Lb4_Click(Lb4(Isave), New System.EventArgs())
		End Select
	End Sub
	
	Private Sub _Cmd12_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd12_1.Click
        If Delf = 1 Or Kexe <> 0 Then
			Exit Sub
		End If
        ' ShowDialog is modal, so this handler does not return until InputMode closes.
        InputMode.ShowDialog(Me)
	End Sub
	
	Private Sub _Cmd11_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_0.Click
		Call Cmd11_Sub(0)
	End Sub
	
    ''' <summary>
    ''' Switches the display kind to Index (0 to 5). It runs only when Index differs from kflg, so
    ''' clicking the active button just redraws the current selection. The old kind is kept in kseq,
    ''' so a refused switch can be undone at L9.
    ''' </summary>
    Private Sub Cmd11_Sub(ByVal Index As Integer)
        Dim work As String
        work = ""

        ' Any runtime error in this routine jumps to L10.
        On Error GoTo L10
        If Dcnt = 0 Or Delf = 1 Or Kexe <> 0 Then
            Exit Sub
        End If
        
        Dim kseq As Short
        ' For example, with kflg = 2 and Index = 2 this block is skipped and control goes straight
        ' to the redraw below.
        If Index <> kflg Then
            Reset_Renamed()
            kseq = kflg
            kflg = Index
            
            ' work holds the label of the newly chosen kind, and the refusal messages below use
            ' it.
            Select Case kflg
                Case 0
                    work = ResourcesGetString(2095)
                    ' 全表示
                Case 1
                    work = ResourcesGetString(5553)
                    ' 信号
                Case 2
                    work = ResourcesGetString(4978)
                    ' 参照
                Case 3
                    work = ResourcesGetString(4952)
                    ' 単一
                Case 4
                    work = ResourcesGetString(5110)
                    ' 集約
                Case 5
                    work = ResourcesGetString(3699)
                    ' ｸﾞﾙｰﾌﾟ
            End Select
            
            ' Disp chooses which pending-input check runs. Each *set function that returns True
            ' refuses the switch with a message. Case 4 checks Hsyu and case 6 checks Hcol, while
            ' the other cases pass ken. A Disp outside 0 to 6 runs no check.
            Select Case Disp
                Case 0
                    If ALLset() Then
                        MsgBox(work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971)) ' ￥入力したデータを登録して下さい！
                        GoTo L9
                    End If
                Case 1
                    If SIGset(ken) Then
                        MsgBox(ResourcesGetString(3086) & ken & ResourcesGetString(1433) & work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
                Case 2
                    If REFset(ken) Then
                        MsgBox(ResourcesGetString(6286) & ken & ResourcesGetString(1433) & work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
                Case 3
                    If TANset(ken) Then
                        MsgBox(ResourcesGetString(5419) & ken & ResourcesGetString(1433) & work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
                Case 4
                    If SYUset(Hsyu) Then
                        MsgBox(ken & ResourcesGetString(1433) & work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
                Case 5
                    If GRPset(ken) Then
                        MsgBox(ResourcesGetString(1873) & ken & ResourcesGetString(1433) & work & ResourcesGetString(1478), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
                Case 6
                    If Colset(Hcol) Then
                        MsgBox(ResourcesGetString(4703) & work & ResourcesGetString(5819), MsgBoxStyle.OkOnly, ResourcesGetString(5971))
                        GoTo L9
                    End If
            End Select
            
            ' The new view starts again from entry 1.
            Bufp = 1

            ' Only the chosen button is drawn Flat, which marks the active kind, and the other
            ' five are set to Standard.
            Select Case Index
                Case 0
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Exit Select
                Case 1
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Exit Select
                Case 2
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Exit Select
                Case 3
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Exit Select
                Case 4
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Exit Select
                Case 5
                    Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
                    Cmd11(5).FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    Exit Select
            End Select
            ' Redraws from the first row of Lb2. Exit Sub keeps control from falling into the L9
            ' restore.
            Lb2_Click(Lb2(0), New System.EventArgs())
            Exit Sub

            ''''エラー 処理 ''''
L9:
            ' Restores the previous kflg so the refused switch leaves the display kind unchanged.
            ' Control then falls through to redraw the prior selection.
            kflg = kseq
        End If
        Select Case Click_Renamed
            Case 1
                Lb2_Click(Lb2(Isave), New System.EventArgs())
            Case 2
                Lb3_Click(Lb3(Isave), New System.EventArgs())
            Case 3
                Lb4_Click(Lb4(Isave), New System.EventArgs())
        End Select
        Exit Sub
' Any runtime error here ends the whole program. After the message, the user is asked about saving
' only when Hflg is nonzero. Then netinter.txt in PUT_DIR is removed and End stops the process.
L10:
        MsgBox(ResourcesGetString(4987) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) ' "に問題が生じました：関数Cmd11_Click()"
        If Hflg <> 0 Then
            '保存の確認
            If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
        FileDelete(PUT_DIR & "netinter.txt")
        End
    End Sub

    Private Sub _Cmd11_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_1.Click
        Call Cmd11_Sub(1)
    End Sub

    Private Sub _Cmd11_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_2.Click
        Call Cmd11_Sub(2)
    End Sub

    Private Sub _Cmd11_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_3.Click
        Call Cmd11_Sub(3)
    End Sub

    Private Sub _Cmd11_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_4.Click
        Call Cmd11_Sub(4)
    End Sub

    Private Sub _Cmd11_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd11_5.Click
        Call Cmd11_Sub(5)
    End Sub

    ''' <summary>
    ''' Unlike the neighbouring handlers, this calls AllDisp with no Delf, Kexe or Dcnt check.
    ''' </summary>
    Private Sub Cmd10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd10.Click
        AllDisp()
    End Sub

    ''' <summary>
    ''' Toggles Pcheck between 0 and 1 and updates the caption, tooltip and colour. FromOle reads
    ''' colours as BGR, so &amp;H0 is black and &amp;HFF0000 is blue.
    ''' </summary>
    Private Sub Cmd15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd15.Click
        Dim work As String
        If Delf = 1 Or Kexe <> 0 Then
            Exit Sub
        End If
        If Pcheck <> 0 Then
            Pcheck = 0
            Cmd15.Text = ResourcesGetString(6209)
            Cmd15.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0S)
            ToolTip1.SetToolTip(Cmd15, ResourcesGetString(6471))
        Else
            Pcheck = 1
            Cmd15.Text = ResourcesGetString(6210)
            Cmd15.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            ToolTip1.SetToolTip(Cmd15, ResourcesGetString(6472))
        End If
        ' Svkey is saved before the redraw and written back afterwards, so any value the Lb*_Click
        ' call leaves in Svkey is discarded.
        work = Svkey
        Select Case Click_Renamed
            Case 1
                Lb2_Click(Lb2(Isave), New System.EventArgs())
            Case 2
                Lb3_Click(Lb3(Isave), New System.EventArgs())
            Case 3
                Lb4_Click(Lb4(Isave), New System.EventArgs())
        End Select
        Svkey = work
    End Sub

    ''' <summary>
    ''' Toggles delete mode (Delf). Click_Renamed is cleared before the guard, so it is 0 even when
    ''' the handler exits early. Entering the mode disables most buttons, sets Delp to 0 and shows
    ''' the F13 panel. Leaving it re-enables those buttons, hides F13 and redraws through Adisp.
    ''' </summary>
    Private Sub Cmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd9.Click
        Dim Index As Short
        Click_Renamed = 0
        If Dcnt = 0 Or Kexe <> 0 Then
            Exit Sub
        End If
        Reset_Renamed()
        ' Any nonzero Delf is treated as "in delete mode" here.
        If Delf Then
            Cmd9.Text = ResourcesGetString(3706) '変更中止(&H)
            ToolTip1.SetToolTip(Cmd9, ResourcesGetString(3708)) '変更中止
            Delf = 0
            Adisp()
            Cmd1.Enabled = True '拡大
            Cmd2(4).Enabled = True '抽出
            Cmd3.Enabled = True '印刷
            Cmd4.Enabled = True '全表示
            Cmd5(4).Enabled = True '用紙
            Cmd5(2).Enabled = True '列幅
            For Index = 0 To 2
                PinSwapList(Index).Enabled = True 'ピン交換
            Next
            Cmd6(3).Enabled = True '削除
            Cmd7(0).Enabled = True '記事
            Cmd7(1).Enabled = True '定義
            Cmd8.Enabled = True '検索
            Cmd10.Enabled = True '訂正全表示ｵﾌ
            Cmd13.Enabled = True '部分表示
            Cmd14.Enabled = True '集約機能ｵﾌﾞ
            Cmd15.Enabled = True '電源ｵﾝ、オフ
            Cmd16.Enabled = True '入力原稿のコピー
            F13.Visible = False
            Cmd5(5).Enabled = True '集約
            Cmd19.Enabled = True '全画面表示

        Else
            Cmd1.Enabled = False '拡大
            Cmd2(4).Enabled = False '抽出
            Cmd3.Enabled = False '印刷
            Cmd4.Enabled = False '全表示
            Cmd5(4).Enabled = False '用紙
            Cmd5(2).Enabled = False '列幅
            For Index = 0 To 2
                PinSwapList(Index).Enabled = False 'ピン交換
            Next Index
            Cmd5(5).Enabled = False '集約
            Cmd6(3).Enabled = False '削除
            Cmd7(0).Enabled = False '記事
            Cmd7(1).Enabled = False '定義
            Cmd8.Enabled = False '検索
            Cmd10.Enabled = False '訂正全表示ｵﾌ
            Cmd13.Enabled = False '部分表示
            Cmd14.Enabled = False '集約機能オフ
            Cmd15.Enabled = False '電源ｵﾝ、オフ
            Cmd16.Enabled = False '原稿のコピー
            Cmd19.Enabled = False '全画面表示
            Delf = 1
            Delp = 0
            Cmd9.Text = ResourcesGetString(3716) '削除ｷｬﾝｾﾙ(&H)
            ToolTip1.SetToolTip(Cmd9, ResourcesGetString(3709)) '削除キャンセル
            F13.Left = F11.Left
            ' Puts F13 120 twips above the bottom of F2. For example, at 15 twips per pixel, with
            ' F2 400 px and F13 100 px tall: 6000 − 1500 − 120 = 4380 twips, which is 292 px.
            F13.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(F2.Height) - VB6.PixelsToTwipsY(F13.Height) - 120)
            F13.Visible = True
            Msg.Text = ResourcesGetString(3222) '消去するﾁｬｲﾙﾄﾞを選んで下さい
        End If
        ' Cmd2(1) is disabled after either branch when CadnesF is not "1", and this handler never
        ' enables it.
        If CadnesF <> "1" Then
            Cmd2(1).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the search panel F18. It needs at least 2 in Tend, and it asks for confirmation when a
    ''' filtered view is active (Disp or kflg nonzero). Reset_Renamed runs only after the user
    ''' agrees.
    ''' </summary>
    Private Sub Cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd8.Click
        Click_Renamed = 0
        If Tend < 2 Or Kexe <> 0 Then
            Exit Sub
        End If
        If (Disp <> 0 Or kflg <> 0) Then
            If MsgBox(ResourcesGetString(3281) & Chr(13) & ResourcesGetString(3289), MsgBoxStyle.YesNo, ResourcesGetString(5971)) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Reset_Renamed()
        ' F18 sits 2200 twips above Cmd8. Its left edge lines up with the right end of the L1 to
        ' L4 headers: F2.Left + L1.Left + the widths of L1, L2, L3 and L4.
        F18.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Cmd8.Top) - 2200)
        F18.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(F2.Left) + VB6.PixelsToTwipsX(L1.Left) + VB6.PixelsToTwipsX(L1.Width) + VB6.PixelsToTwipsX(L2.Width) + VB6.PixelsToTwipsX(L3.Width) + VB6.PixelsToTwipsX(L4.Width))
        F18.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        ' The search state starts at the current buffer position Bufp, with SpointS 0, Sfirst 1
        ' and Scont 0.
        Sstart = Bufp
        Spoint = Bufp
        SpointS = 0
        Sfirst = 1
        Scont = 0
        SSCommand7(0).Text = ResourcesGetString(4360)
        Txt6.Text = ""
        Txt6.Focus()
    End Sub

    ''' <summary>
    ''' Opens the F17 panel with both Txt5 fields cleared. It needs Dcnt of at least 2. Here
    ''' Reset_Renamed runs before the confirmation prompt, so it has already run even if the user
    ''' answers No.
    ''' </summary>
    Private Sub _Cmd7_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_0.Click
        Click_Renamed = 0
        If Dcnt < 2 Or Kexe <> 0 Then
            Exit Sub
        End If
        Reset_Renamed()
        If Disp <> 0 Or kflg <> 0 Then
            If MsgBox(ResourcesGetString(3280) & Chr(13) & ResourcesGetString(3290), MsgBoxStyle.YesNo, ResourcesGetString(5971)) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Same horizontal placement as F18 in Cmd8_Click, but 2400 twips above Cmd7(0).
        F17.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Cmd7(0).Top) - 2400)
        F17.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(F2.Left) + VB6.PixelsToTwipsX(L1.Left) + VB6.PixelsToTwipsX(L1.Width) + VB6.PixelsToTwipsX(L2.Width) + VB6.PixelsToTwipsX(L3.Width) + VB6.PixelsToTwipsX(L4.Width))
        F17.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Txt5(0).Text = ""
        Txt5(1).Text = ""
        Txt5(0).Focus()
    End Sub

    ''' <summary>
    ''' Shows F21 at the top of the form, sets Men to 1 and Menflg to 0, then calls ParaFileIn(0).
    ''' Only F1 and F2 are disabled here, not F11 or F14.
    ''' </summary>
    Private Sub _Cmd7_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd7_1.Click
        Click_Renamed = 0
        If Dcnt < 2 Or Kexe <> 0 Then
            Exit Sub
        End If
        Reset_Renamed()
        F1.Enabled = False
        F2.Enabled = False
        F21.Visible = True
        Men = 1
        Menflg = 0
        F21.Top = 0
        ' The twips difference is converted back to pixels and then halved. For example, a form
        ' 800 px wide and an F21 500 px wide give Left = 150 px, which centres F21.
        F21.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(F21.Width)) / 2
        Call ParaFileIn(0)
    End Sub

    ''' <summary>
    ''' Has no Delf, Kexe or Dcnt guard. It shows Fcopy, disables the main frames, clears CP_Flag
    ''' and focuses the first Txt8 field.
    ''' </summary>
    Private Sub Cmd16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd16.Click
        Fcopy.Left = VB6.TwipsToPixelsX(2100)
        ' Top is assigned in pixels directly: 1200 * 0.06 = 72.
        Fcopy.Top = 1200 * 0.06
        Fcopy.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        CP_Flag = 0
        Txt8(0).Focus()
    End Sub

    ''' <summary>
    ''' Toggles SyuF. Turning it on disables the other command buttons, the frames and the
    ''' PinSwapList items, sets SyuFlg to 1 and LR_Button to 2, and shows F15. Turning it off
    ''' re-enables them and hides F13. SyuFlg is not set back to 0 here.
    ''' </summary>
    Private Sub Cmd14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd14.Click
        Click_Renamed = 0
        If Dcnt = 0 Or Kexe <> 0 Then
            Exit Sub
        End If
        Reset_Renamed()
        ' The caption is set before the test, so the off branch sets it again and the on branch
        ' replaces it.
        Cmd14.Text = ResourcesGetString(3783)
        If SyuF Then
            Cmd14.Text = ResourcesGetString(3783)
            ToolTip1.SetToolTip(Cmd14, ResourcesGetString(3131))
            ' &H80000012 is a system colour value (high bit set), not an RGB value. Below, &HFF is
            ' red in BGR.
            Cmd14.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            SyuF = 0
            Cmd1.Enabled = True '拡大
            Cmd2(4).Enabled = True '抽出
            Cmd3.Enabled = True '印刷
            Cmd4.Enabled = True '全表示
            Cmd5(4).Enabled = True '用紙
            Cmd5(2).Enabled = True '列幅
            Cmd6(3).Enabled = True '削除
            Cmd7(0).Enabled = True '記事
            Cmd7(1).Enabled = True '定義
            Cmd8.Enabled = True '検索
            Cmd9.Enabled = True ' 削除
            Cmd10.Enabled = True '訂正全表示ｵﾌ
            Cmd13.Enabled = True '部分表示
            Cmd15.Enabled = True '電源ｵﾝ、オフ
            Cmd16.Enabled = True '入力原稿のコピー
            Cmd19.Enabled = True '全画面表示
            F1.Enabled = True
            F2.Enabled = True
            F11.Enabled = True
            F14.Enabled = True
            F13.Visible = False
            PinSwapList(0).Enabled = True
            PinSwapList(1).Enabled = True
            PinSwapList(2).Enabled = True
        Else
            Cmd1.Enabled = False '拡大
            Cmd2(4).Enabled = False '抽出
            Cmd3.Enabled = False '印刷
            Cmd4.Enabled = False '全表示
            Cmd5(4).Enabled = False '用紙
            Cmd5(2).Enabled = False '列幅
            Cmd6(3).Enabled = False '削除
            Cmd7(0).Enabled = False '記事
            Cmd7(1).Enabled = False '定義
            Cmd8.Enabled = False '検索
            Cmd9.Enabled = False ' 削除
            Cmd10.Enabled = False '訂正全表示ｵﾌ
            Cmd13.Enabled = False '部分表示
            Cmd15.Enabled = False '電源ｵﾝ、オフ
            Cmd16.Enabled = False '入力原稿のコピー
            Cmd19.Enabled = False '全画面表示
            Cmd14.Text = ResourcesGetString(5384)
            ToolTip1.SetToolTip(Cmd14, ResourcesGetString(3784))
            Cmd14.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
            SyuFlg = 1
            SyuF = 1
            LR_Button = 2
            F15.Visible = True
            F1.Enabled = False
            F2.Enabled = False
            F11.Enabled = False
            F14.Enabled = False
            PinSwapList(0).Enabled = False
            PinSwapList(1).Enabled = False
            PinSwapList(2).Enabled = False
        End If
        ' As in Cmd9_Click, Cmd2(1) stays disabled when CadnesF is not "1".
        If CadnesF <> "1" Then
            Cmd2(1).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the FDEL choice panel to the right of Cmd6(3), at the same top. F1 and F2 are disabled
    ''' until _Cmd6_0_Click or _Cmd6_2_Click enables them again.
    ''' </summary>
    Private Sub _Cmd6_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd6_3.Click
        If Dcnt < 2 Or Kexe <> 0 Then
            Exit Sub
        End If
        F1.Enabled = False
        F2.Enabled = False
        FDEL.Top = Cmd6(3).Top
        FDEL.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Cmd6(3).Left) + VB6.PixelsToTwipsX(Cmd6(3).Width))
        FDEL.Visible = True
    End Sub

    ''' <summary>
    ''' Clears all data after a Yes/No confirmation. It deletes the NPath file and the DPath ".Col"
    ''' file, then rebuilds empty buffers and resets the mode flags. FDEL is closed and F1 and F2
    ''' are re-enabled before the Dcnt check, so the panel closes even when there is nothing to
    ''' clear.
    ''' </summary>
    Private Sub _Cmd6_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd6_0.Click
        Dim Index2 As Short

        On Error GoTo L9
        F1.Enabled = True
        F2.Enabled = True
        FDEL.Visible = False
        Click_Renamed = 0
        If Dcnt = 0 Then
            Exit Sub
        End If
        Reset_Renamed()
        If MsgBox(ResourcesGetString(3268) & Chr(13) & ResourcesGetString(3684), MsgBoxStyle.YesNo, ResourcesGetString(5356)) = MsgBoxResult.No Then
            Exit Sub
        End If
        FileDelete(NPath)
        Coln = 1
        Dim strCL_Path As String
        strCL_Path = DPath & ".Col"
        FileDelete(strCL_Path)
        ' The buffers are sized from Hcnt + Msize. For example, Hcnt 10 and Msize 500 give indices
        ' 0 to 510.
        Bufend = Hcnt + Msize
        Dcnt = 0
        NetT = New NETPARA_MODULE.NETPARA(0) {}
        L0.Text = Str(Dcnt)
        ReDim ONet(Bufend)
        Tclear(Dcnt + 1, Bufend)
        ReDim TNet(Bufend)
        ReDim Ptbl(Bufend)
        ' TNet starts as a copy of ONet, and Ptbl is the identity mapping, so Ptbl(3) = 3.
        For Index2 = 0 To Bufend
            TNet(Index2) = ONet(Index2)
            Ptbl(Index2) = Index2
        Next Index2
        Tend = Dcnt
        Coln = 1
        ColEnd = Msize
        ReDim NetCol(ColEnd)
        ' Scrol is 0 while VS1.Value is set to 1 and goes back to 1 afterwards.
        Scrol = 0
        VS1.Value = 1
        Scrol = 1
        Bufp = 1
        Kexe = 0
        ' Hflg becomes 1 after clearing, so the L10 error path in Cmd11_Sub will offer a save
        ' prompt.
        Hflg = 1
        Sortf = 0
        kflg = 0
        Disp = 0
        Delf = 0
        Adisp()
        Exit Sub
        ''''エラー 処理 ''''
L9:
        ' Error 53 is "file not found". Resume Next skips to the next line, so a missing NPath or
        ' .Col file does not stop the reset.
        If Err.Number = 53 Then Resume Next
        MsgBox(ResourcesGetString(3311) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) 'で問題が生じました：ルーチンCmd6_Click( )
    End Sub

    ''' <summary>
    ''' Swaps FDEL for the Fpartdell panel and focuses its first field. F1 and F2 stay disabled.
    ''' </summary>
    Private Sub _Cmd6_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd6_1.Click
        FDEL.Visible = False
        Fpartdell.Visible = True
        Txt9(0).Focus()
    End Sub

    ''' <summary>
    ''' Cancels the FDEL choice: it re-enables F1 and F2 and hides the panel without changing any
    ''' data.
    ''' </summary>
    Private Sub _Cmd6_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd6_2.Click
        F1.Enabled = True
        F2.Enabled = True
        FDEL.Visible = False
    End Sub
End Class
