' Draws a stacked diagram of board, hole and land rectangles into P1Graphics, one row per PL_TBL
' entry after the first, using the designer shapes shpKiban, shpHole and shpLand only as templates
' for position, size and colour. Load captures those template geometries, shrinks rows when
' PL_TBL(0).PNo exceeds 33, maps each row to a TF_IX entry in LNO, and makes a first full draw
' through DispLayer with the 99999 marker. Later DispLayer calls redraw from the values
' CppFacade.CppDrcPckVer returns for a point, and Paint replays the last point with F set to True.
' When MENU_code is 53, clicking a row label sets CUR_SOU_NO or PER_SOU_NO and relabels every row.
' DispHole instead lays the diagram out in several columns for the "Hole" tag, which most event
' handlers then ignore.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class frmPTN_PhLay
    Inherits Common.HasPanelGraphics

    ''' <summary>
    ''' Held True for the whole of Load so that cmbLogLay_SelectedIndexChanged ignores selection
    ''' changes raised while the controls are being built.
    ''' </summary>
    Private IsInitializing As Boolean
    ''' <summary>
    ''' Top, left, width and height are copied in Load from shpKiban (k), shpHole (h), shpLand (l)
    ''' and PLayNo(0) (n). Every row and column offset in the drawing routines is computed from
    ''' these, so Load must set them before any Disp routine runs.
    ''' </summary>
    Private ktop, htop, ltop, ntop As Single
    Private kleft, hleft, lleft, nleft As Single
    Private kwidth, hwidth, lwidth As Single
    Private kheight, hheight, lheight As Single
    ''' <summary>
    ''' Mouse button of the last PLayNo press, 1 for left and 2 for right; cmbLogLay reuses it to
    ''' decide whether CUR_SOU_NO or PER_SOU_NO changes.
    ''' </summary>
    Private btn As Short
    ''' <summary>
    ''' For each row index, the TF_IX index that Load chose for that row, or 0 when no entry
    ''' qualifies; a 0 disables clicks and tips on that row.
    ''' </summary>
    Private LNO(63) As Short
    ''' <summary>
    ''' Row index whose label currently has the raised border and tip, or -1 when no row is
    ''' highlighted.
    ''' </summary>
    Private sly As Short
    ''' <summary>
    ''' KASI value of each TF_IX entry, indexes 1 to 255, as it was when the form loaded.
    ''' </summary>
    Private lvis(255) As Short
    ''' <summary>
    ''' Last point passed to DispLayer, which Paint replays.
    ''' </summary>
    Private p_x As Double
    Private p_y As Double
    ''' <summary>
    ''' Per row, 0 if the row had a TF_IX entry with KASI 0 at load and 1 otherwise; SetVisible uses
    ''' it to choose how to restore the row.
    ''' </summary>
    Private ivis(63) As Short

    Private Sub cmdClose_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim pos As Integer

        ' Me.Height minus the client height is the frame and title size, so the new height ends
        ' the client area 2 units below cmdOpen. Example: Height 300 and client 270 give a frame
        ' of 30; cmdOpen at 200 with height 20 gives a new Height of 252.
        pos = Me.ClientRectangle.Height
        Me.Height = cmdOpen.Top + cmdOpen.Height + Me.Height - pos + 2
        fraHanrei.Visible = False
        cmdOpen.Visible = True
    End Sub

    Private Sub cmdOpen_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
        Dim pos As Integer


        pos = Me.ClientRectangle.Height
        ' Same frame arithmetic as cmdClose, but the client area now extends to 2 units below the
        ' legend frame, which makes it fully visible.
        Me.Height = fraHanrei.Top + fraHanrei.Height + Me.Height - pos + 2
        cmdOpen.Visible = False
        fraHanrei.Visible = True
    End Sub

    Private Sub frmPTN_PhLay_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 shifts the Shift, Control and Alt flags (0x10000, 0x20000, 0x40000)
        ' down to 1, 2 and 4, the bit values key_in_proc receives as Shift.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        key_in_proc(KeyCode, Shift)

    End Sub

    Private Sub frmPTN_PhLay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)

        ' Marking every typed character as handled stops the form from processing it any further.
        eventArgs.Handled = True
    End Sub

    ' --------------------------------------------------
    '                    フォーム ロード
    ' --------------------------------------------------
    Private Sub frmPTN_PhLay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim n As Short
        Dim i As Short
        Dim pCnt(63) As Short
        Dim rat(3) As Single
        IsInitializing = True
        ' Any error in Load is shown in a message box and execution resumes at the next statement,
        ' so a failed step does not stop the rest of the setup.
        On Error GoTo Form_Load_Err
        Call frmPTN_PhLay_InitString()
        Call SetCharset(Me)

        ' The PLayNo and lblColor control arrays start with element 0 from the designer. Elements
        ' 1 to 63 are created here so that indexes 0 to 63 exist for the loops below, whatever the
        ' row count.
        For n = 1 To 63
            Call PLayNo.Load(n)
            Call lblColor.Load(n)
        Next

        ' With MENU_code 53, the form uses the saved Pat_WinL/Pat_WinT position unless Pat_WinT(1)
        ' is 999999, in which case it goes at MIRACLE_1's left edge below frmPTN_PatLen. With 55,
        ' the Config.Custom PPHLWIN pair plays that role and the fallback is MIRACLE_1's right
        ' edge under NET_VWIE.
        If MENU_code = 53 Then
            If Pat_WinT(1) = 999999 Then
                Me.Left = MIRACLE_1.Left
                Me.Top = MIRACLE_1.Top + Viewer_Datas.frmPTN_PatLen.Height
            Else
                Me.Left = Pat_WinL(1)
                Me.Top = Pat_WinT(1)
            End If
        ElseIf MENU_code = 55 Then
            If Config.Custom.PPHLWINT = 999999 Then
                Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width
                Me.Top = NET_VWIE.Bottom
            Else
                Me.Left = Config.Custom.PPHLWINL
                Me.Top = Config.Custom.PPHLWINT
            End If
        Else
            Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width
            Me.Top = MIRACLE_1.Top
        End If

        ' The form stays hidden and is shown through WindowShow only when Pat_Win(1) is 1, or when
        ' the combination of MENU_code 53 and PTN_SubCmd 200 does not hold.
        Me.Visible = False
        If Pat_Win(1) = 1 Or (MENU_code <> 53 And PTN_SubCmd <> 200) Then
            Call WindowShow(Me, MIRACLE_1)
        End If

        ' The template geometry is captured before any scaling, so kwidth, hwidth and lwidth keep
        ' their designer values.
        ktop = shpKiban.Top
        kleft = shpKiban.Left
        kwidth = shpKiban.Width
        kheight = shpKiban.Height

        htop = shpHole.Top
        hleft = shpHole.Left
        hwidth = shpHole.Width
        hheight = shpHole.Height

        ltop = shpLand.Top
        lleft = shpLand.Left
        lwidth = shpLand.Width
        lheight = shpLand.Height

        ntop = PLayNo(0).Top
        nleft = PLayNo(0).Left

        ' n is the number of rows the legend frame must clear: PNo - 2 when PNo is greater than 2,
        ' otherwise PNo - 1, so a PNo of 2 still gives 1. Example: PNo 6 gives n = 4.
        If PL_TBL(0).PNo > 2 Then
            n = PL_TBL(0).PNo - 2
        Else
            n = PL_TBL(0).PNo - 1
        End If
        ' Above 33 entries, board and hole heights shrink by 33/PNo, so the stack keeps the height
        ' of 33 rows. Example: PNo 40 gives rat(0) = 0.825, so a kheight of 20 becomes 16.5.
        ' Number labels use a fixed ratio and font size chosen by band: below 44 they use rat(1)
        ' and size 10, below 54 rat(2) and size 9, and otherwise rat(3) and size 8.
        If PL_TBL(0).PNo > 33 Then
            rat(0) = 33 / PL_TBL(0).PNo
            rat(1) = 0.84615386
            rat(2) = 0.76744187
            rat(3) = 0.67346936
            kheight = kheight * rat(0)
            hheight = hheight * rat(0)
            ' Label 0 moves down by half the height it loses, so it stays centred where the
            ' full-height label was.
            lblColor(0).Top = lblColor(0).Top + lblColor(0).Height * (1 - rat(0)) / 2
            Select Case PL_TBL(0).PNo
                Case Is < 44
                    ' ntop moves down by half the height the number labels lose, for the same
                    ' centring.
                    ntop = ntop + PLayNo(0).Height * (1 - rat(1)) / 2
                Case Is < 54
                    ntop = ntop + PLayNo(0).Height * (1 - rat(2)) / 2
                Case Else
                    ntop = ntop + PLayNo(0).Height * (1 - rat(3)) / 2
            End Select

            ' All 64 elements are resized, not only the rows in use, so any row that DispLayerNo
            ' later positions has the same height.
            For i = 0 To 63
                lblColor(i).Height = lblColor(i).Height * rat(0)
                Select Case PL_TBL(0).PNo
                    Case Is < 44
                        PLayNo(i).Height = PLayNo(i).Height * rat(1)
                        PLayNo(i).Font = VB6.FontChangeSize(PLayNo(i).Font, 10)
                    Case Is < 54
                        PLayNo(i).Height = PLayNo(i).Height * rat(2)
                        PLayNo(i).Font = VB6.FontChangeSize(PLayNo(i).Font, 9)
                    Case Else
                        PLayNo(i).Height = PLayNo(i).Height * rat(3)
                        PLayNo(i).Font = VB6.FontChangeSize(PLayNo(i).Font, 8)
                End Select
            Next

        End If
        ' The legend frame sits below the last board row plus one land height. cmdOpen shares that
        ' top, and the form is sized to end just below cmdOpen, so it starts with the legend
        ' collapsed.
        fraHanrei.Top = ktop + kheight * n + lheight + 4
        cmdOpen.Top = fraHanrei.Top
        Me.Height = cmdOpen.Top + cmdOpen.Height + Me.Height - Me.ClientRectangle.Height + 2

        'UPGRADE_ISSUE: オブジェクト P1Graphics.CreateGraphics() | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        P1Graphics.CreateGraphics(Me)

        ' Passing 99999 as both coordinates makes DispLayer draw every row from the PL_TBL
        ' attributes instead of querying a point.
        Call DispLayer(99999, 99999, 0, False)

        For n = 0 To PL_TBL(0).PNo - 2
            Call DispColor(n)

            ' 321 is above any L_ZOK in 31 to 60, so the first such entry found below always
            ' claims the row.
            pCnt(n) = 321
            LNO(n) = 0
            If GetVisible(n + 1) = True Then
                ivis(n) = 0
            Else
                ivis(n) = 1
            End If
        Next

        fraHanrei.Visible = False
        cmdOpen.Visible = True

        ' For each flagged TF_IX entry with PNo from 1 to PL_TBL(0).PNo - 1, an L_ZOK of 2 or 12
        ' claims the row and sets pCnt to 0, so no 31-to-60 entry can replace it, although a later
        ' 2 or 12 entry does. Otherwise the entry with the smallest L_ZOK in 31 to 60 wins, and
        ' ties go to the lower index. Example: entries 5 (L_ZOK 40) and 9 (L_ZOK 35) on the same
        ' row leave LNO = 9.
        For n = 1 To 255
            If TF_IX(n).flg = 1 And TF_IX(n).PNo >= 1 And _
                TF_IX(n).PNo < PL_TBL(0).PNo Then
                Select Case TF_IX(n).L_ZOK
                    Case 2, 12
                        LNO(TF_IX(n).PNo - 1) = n
                        pCnt(TF_IX(n).PNo - 1) = 0
                    Case 31 To 60
                        If TF_IX(n).L_ZOK < pCnt(TF_IX(n).PNo - 1) Then
                            LNO(TF_IX(n).PNo - 1) = n
                            pCnt(TF_IX(n).PNo - 1) = TF_IX(n).L_ZOK
                        End If
                End Select
            End If
        Next

        ' This snapshot lets SetVisible restore each entry's own load-time KASI later.
        For n = 1 To 255
            lvis(n) = TF_IX(n).KASI
        Next

        ' sly = -1 starts with no highlighted row; the Tag decides which close, paint and mouse
        ' paths apply from now on.
        sly = -1
        mini_win_ON(25) = ShowStatus.Show
        If MENU_code = 53 Then
            Me.Tag = "PhLay"
        Else
            Me.Tag = "Potential"
        End If

        ' A stored position is clamped into MIRACLE_1's bounds and the clamped value is written
        ' back, so the saved setting itself is corrected. Example: MIRACLE_1.Bottom 800, Height
        ' 300 and a stored top of 650 give a top of 500.
        If MENU_code = 53 Then
            If Pat_WinT(1) <> 999999 Then
                If Pat_WinT(1) < MIRACLE_1.Top Then Pat_WinT(1) = MIRACLE_1.Top
                If Pat_WinT(1) > MIRACLE_1.Bottom - Me.Height Then Pat_WinT(1) = MIRACLE_1.Bottom - Me.Height
                If Pat_WinL(1) < MIRACLE_1.Left Then Pat_WinL(1) = MIRACLE_1.Left
                If Pat_WinL(1) > MIRACLE_1.Right - Me.Width Then Pat_WinL(1) = MIRACLE_1.Right - Me.Width
                Me.Left = Pat_WinL(1)
                Me.Top = Pat_WinT(1)
            End If
        ElseIf MENU_code = 55 Then
            If Config.Custom.PPHLWINT <> 999999 Then
                If Config.Custom.PPHLWINT < MIRACLE_1.Top Then Config.Custom.PPHLWINT = MIRACLE_1.Top
                If Config.Custom.PPHLWINT > MIRACLE_1.Bottom - Me.Height Then Config.Custom.PPHLWINT = MIRACLE_1.Bottom - Me.Height
                If Config.Custom.PPHLWINL < MIRACLE_1.Left Then Config.Custom.PPHLWINL = MIRACLE_1.Left
                If Config.Custom.PPHLWINL > MIRACLE_1.Right - Me.Width Then Config.Custom.PPHLWINL = MIRACLE_1.Right - Me.Width
                Me.Left = Config.Custom.PPHLWINL
                Me.Top = Config.Custom.PPHLWINT
            End If
        End If

        IsInitializing = False
        Exit Sub
' Reports the error and continues with the statement after the one that failed.
Form_Load_Err:
        MsgBox("frmPTN_PhLay!Form_Load Error (" & ErrorToString() & ")")
        Resume Next
    End Sub

    Private Sub cmbLogLay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLogLay.SelectedIndexChanged
        ' Selection changes raised while Load fills the controls are ignored.
        If IsInitializing = True Then Exit Sub

        ' Val turns the chosen item's text into a number. btn, from the last PLayNo press, decides
        ' which of the two numbers changes, and then all row labels are redrawn. The combo box is
        ' hidden in every case, including when nothing is selected.
        If (cmbLogLay.SelectedIndex <> -1) Then
            If btn = 1 Then
                CUR_SOU_NO = Val(cmbLogLay.Text)
            Else
                PER_SOU_NO = Val(cmbLogLay.Text)
            End If
            Call DispLayerAllNo()
        End If
        cmbLogLay.Visible = False
    End Sub

    Private Sub cmbLogLay_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLogLay.Leave
        cmbLogLay.Visible = False
    End Sub

    Private Sub frmPTN_PhLay_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000

        ' Moving over the form background clears any row highlight that PLayNo_MouseMove set,
        ' except for the Hole tag.
        If Me.Tag = "Hole" Then Exit Sub

        Call InitPhLay()
    End Sub

    Private Sub frmPTN_PhLay_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' An opacity of 0 compares equal to False, so painting is skipped while the form is fully
        ' transparent.
        If Me.Opacity = False Then Exit Sub
        P1Graphics.RePaint()

        If Me.Tag = "Hole" Then Exit Sub
        ' F set to True forces a full redraw of the last point even when DispLayer's cached state
        ' has not changed.
        Call DispLayer(p_x, p_y, 0, True)
    End Sub

    Private Sub frmPTN_PhLay_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Hole and Potential tags close without the cancel check below.
        If Me.Tag = "Hole" Then Exit Sub
        If Me.Tag = "Potential" Then Exit Sub


        ' For the PhLay tag, a close by the user while MiniWinUnLoad is False is cancelled:
        ' SetItemWindow(20) is called, the graphics are recreated and the form stays open. Closes
        ' for any other reason go ahead.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And MiniWinUnLoad = False Then
            Call SetItemWindow(20)
            'UPGRADE_ISSUE: オブジェクト P1Graphics.CreateGraphics() | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
            P1Graphics.CreateGraphics(Me)
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmPTN_PhLay_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The Potential tag stores its position only in the PPHLWIN pair. The PhLay tag stores it
        ' in Pat_WinT/Pat_WinL and the PHLWIN pair, and marks mini_win_ON(25) as shown again
        ' unless PTN_Close is True.
        If Me.Tag = "Hole" Then Exit Sub
        mini_win_ON(25) = ShowStatus.Hide

        If Me.Tag = "Potential" Then
            Config.Custom.PPHLWINT = Me.Top
            Config.Custom.PPHLWINL = Me.Left
            Exit Sub
        End If

        Pat_WinT(1) = Me.Top
        Pat_WinL(1) = Me.Left
        Config.Custom.PHLWINT = Pat_WinT(1)
        Config.Custom.PHLWINL = Pat_WinL(1)
        If PTN_Close = False Then mini_win_ON(25) = ShowStatus.Show
    End Sub

    Private Sub lblColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColor.Click
        Dim index As Short = lblColor.GetIndex(eventSender)


    End Sub

    Private Sub PLayNo_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PLayNo.MouseDown
        ' Button \ &H100000 maps MouseButtons.Left (0x100000) to 1 and Right (0x200000) to 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim index As Short = PLayNo.GetIndex(eventSender)
        Dim tmp As Short

        If Me.Tag = "Hole" Then Exit Sub
        If MENU_code <> 53 Then Exit Sub

        ' btn is stored before the LNO check, so cmbLogLay sees this press even when it lands on
        ' an empty row.
        btn = Button

        If LNO(index) = 0 Then Exit Sub
        ' Selection is blocked while PTNMODE is 1, PTN_SubCmd is 21 or 22 and BundleCnt is
        ' positive.
        If Config.Custom.PTNMODE = 1 And (PTN_SubCmd = 21 Or PTN_SubCmd = 22) And BundleCnt > 0 Then Exit Sub

        ' The two numbers never end up equal: if the chosen entry already holds the other role,
        ' the roles swap. Example: CUR 5 and PER 7, then a left click on a row whose LNO is 7,
        ' gives CUR 7 and PER 5.
        If btn = 1 Then
            tmp = CUR_SOU_NO
            CUR_SOU_NO = LNO(index)
            If CUR_SOU_NO = PER_SOU_NO Then PER_SOU_NO = tmp
        Else
            tmp = PER_SOU_NO
            PER_SOU_NO = LNO(index)
            If PER_SOU_NO = CUR_SOU_NO Then CUR_SOU_NO = tmp
        End If

        ' tmp holds the previous value of whichever number changed. Its layer number and the new
        ' current entry's number go to mnuSCut0_50_Set before the labels are redrawn and
        ' CheckViaType runs.
        Call mnuSCut0_50_Set(TF_IX(tmp).PNo, TF_IX(CUR_SOU_NO).PNo)
        Call DispLayerAllNo()
        Call CheckViaType()
    End Sub

    Private Sub PLayNo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PLayNo.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim index As Short = PLayNo.GetIndex(eventSender)


        If Me.Tag = "Hole" Then Exit Sub
        ' Moving within the label that is already highlighted does nothing; otherwise the previous
        ' highlight is cleared before the new one is set.
        If index = sly Then Exit Sub

        Call InitPhLay()
        If LNO(index) <> 0 Then
            PLayNo(index).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

            sly = index

            ' The tip appears at the label's right edge and shows the TF_IX index of the row.
            lblTip.Left = PLayNo(index).Right
            lblTip.Top = PLayNo(index).Top

            lblTip.Text = Str(LNO(index))
            lblTip.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Widens the form by N board columns of kwidth each; a negative N narrows it.
    ''' </summary>
    Private Sub SetWidth(ByRef N As Short)
        Me.Width = Me.Width + kwidth * N
    End Sub


    ''' <summary>
    ''' Fills with the back colour the band above row 0 and, when PNo is greater than 2, the band
    ''' below the last row, where DispLayerLand places the outer lands, with a 1-unit margin on each
    ''' side. Example: ltop 20 and lheight 8 clear Y from 15 to 25.
    ''' </summary>
    Private Sub DispLayerClear()
        Dim X1, X2 As Single
        Dim Y1, Y3 As Single
        'UPGRADE_ISSUE: オブジェクト P1Graphics.FillStyle | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        P1Graphics.FillStyle = Vb6FillStyle.Solid

        X1 = lleft - 1
        X2 = X1 + lwidth + 2
        Y1 = ltop - lheight / 2 - 1
        Y3 = Y1 + lheight + 2
        'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
        P1Graphics.Line(X1, Y1, X2, Y3, System.Drawing.ColorTranslator.ToOle(Me.BackColor), "BF")

        If PL_TBL(0).PNo > 2 Then
            Y1 = ltop + kheight * (PL_TBL(0).PNo - 2) + lheight / 2 - 1
            Y3 = Y1 + lheight + 2
            'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
            P1Graphics.Line(X1, Y1, X2, Y3, System.Drawing.ColorTranslator.ToOle(Me.BackColor), "BF")
        End If
    End Sub
    ''' <summary>
    ''' Draws the board box for row id in column N, filled with shpKiban's colour and outlined in
    ''' black. Example: kleft 10, kwidth 40 and N 2 give X from 90 to 130.
    ''' </summary>
    Private Sub DispLayerKiban(ByRef id As Short, Optional ByRef N As Short = 0)
        Dim X1, X2 As Single
        Dim Y1, Y3 As Single

        X1 = kleft + kwidth * N
        X2 = X1 + kwidth
        Y1 = ktop + kheight * id
        Y3 = Y1 + kheight

        'UPGRADE_ISSUE: オブジェクト P1Graphics.FillStyle | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        P1Graphics.FillStyle = Vb6FillStyle.Solid
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpKiban.FillColor)
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.DrawWidth には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.DrawWidth = shpKiban.BorderWidth
        'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
        P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")
    End Sub

    ''' <summary>
    ''' Columns step by kwidth, as board boxes do, but the box is hwidth wide from hleft, so each
    ''' hole keeps its template offset within every column.
    ''' </summary>
    Private Sub DispLayerHole(ByRef id As Short, Optional ByRef N As Short = 0)
        Dim X1, X2 As Single
        Dim Y1, Y3 As Single

        X1 = hleft + kwidth * N
        X2 = X1 + hwidth
        Y1 = htop + kheight * id
        Y3 = Y1 + hheight

        'UPGRADE_ISSUE: オブジェクト P1Graphics.FillStyle | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        P1Graphics.FillStyle = Vb6FillStyle.Solid
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpHole.FillColor)
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.DrawWidth には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.DrawWidth = shpHole.BorderWidth
        'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
        P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")
    End Sub

    ''' <summary>
    ''' Prints N + 1 below the last row at the hole's X for column N; numbers 1 to 9 (N below 9) are
    ''' moved 2 units right.
    ''' </summary>
    Private Sub DispLayerSeq(ByRef N As Short)
        Dim X1 As Single
        Dim Y1 As Single

        X1 = hleft + kwidth * N
        Y1 = ntop + kheight * (PL_TBL(0).PNo - 1) - 2
        If N < 9 Then X1 = X1 + 2

        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.CurrentX には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.CurrentX = X1
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.CurrentY には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.CurrentY = Y1
        'UPGRADE_ISSUE: オブジェクト P1Graphics.Font | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        Me.Font = VB6.FontChangeSize(Me.Font, 10)
        'UPGRADE_ISSUE: オブジェクト P1Graphics.ForeColor | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        Me.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Print には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
        P1Graphics.Print(CStr(N + 1))

    End Sub

    ''' <summary>
    ''' Draws the land for row id. st 1 draws a shpSig box with a shpClr box over its middle third,
    ''' 2 draws a shpClr box, 3 draws a shpSig box, and any other value draws nothing. Example:
    ''' lleft 0 and lwidth 30 put the inner box from X 10 to 20.
    ''' </summary>
    Private Sub DispLayerLand(ByRef id As Short, ByRef st As Short)
        Dim X1, X2, X3 As Single
        Dim Y1, Y3 As Single

        X1 = lleft
        X2 = X1 + lwidth

        ' Row 0 moves up and row PNo - 2 moves down by half a land height, which places the outer
        ' lands outside the stack. With PNo 2 only row 0 exists, and it takes the first branch.
        If id = 0 Then
            Y1 = ltop - lheight / 2
        ElseIf id = PL_TBL(0).PNo - 2 Then
            Y1 = ltop + kheight * id + lheight / 2
        Else
            Y1 = ltop + kheight * id
        End If
        Y3 = Y1 + lheight

        'UPGRADE_ISSUE: オブジェクト P1Graphics.FillStyle | D23C86E0-C688-47C3-AFE8-CA635BF9E709 の既定プロパティにアクセスできませんでした。
        P1Graphics.FillStyle = Vb6FillStyle.Solid
        'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.DrawWidth には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
        P1Graphics.DrawWidth = shpLand.BorderWidth
        Select Case st
            Case 1
                'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
                P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpSig.FillColor)
                'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
                P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")

                'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
                P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpClr.FillColor)
                X3 = lwidth / 3
                X1 = X1 + X3
                X2 = X2 - X3
                'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
                P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")
            Case 2
                'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
                P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpClr.FillColor)
                'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
                P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")
            Case 3
                'UPGRADE_ISSUE: PictureBox プロパティ P1Graphics.FillColor には、解決されていない既定のメンバーが指定されています。 | CEE435FD-3D2E-46A6-A232-47B4561BC481
                P1Graphics.FillColor = System.Drawing.ColorTranslator.ToOle(shpSig.FillColor)
                'UPGRADE_ISSUE: PictureBox メソッド P1Graphics.Line には、引数を 1 つも持たない未解決の既定のメンバーが指定されています。 | 97BA7799-15FF-4A4F-A483-6DD52D958B80
                P1Graphics.Line(X1, Y1, X2, Y3, RGB(0, 0, 0), "B")
        End Select
    End Sub

    Private Sub DispLayerNo(ByRef id As Short, Optional ByRef F As Boolean = True)
        Dim MENSTR As String
        ' Labels step down by kheight from ntop, so they follow any shrinking done in Load.
        PLayNo(id).Top = ntop + kheight * id

        PLayNo(id).Left = nleft

        MENSTR = "L" & Trim(Str(id + 1))

        If MENU_code = 53 Then
            ' An F of False skips both highlights, so every label gets the form's back colour.
            If (id + 1 = TF_IX(CUR_SOU_NO).PNo) And F = True Then
                PLayNo(id).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(CUR_SOU_NO).L_COL))
                If Config.Custom.PTNMODE = 0 Then
                    MENSTR = ResourcesGetString(4584) & MENSTR
                Else
                    MENSTR = ResourcesGetString(5517) & " " & MENSTR
                End If
            ElseIf id + 1 = TF_IX(PER_SOU_NO).PNo And F = True Then
                PLayNo(id).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(PER_SOU_NO).L_COL))
                If Config.Custom.PTNMODE = 0 Then
                    MENSTR = ResourcesGetString(3857) & MENSTR
                Else
                    MENSTR = "(" & ResourcesGetString(9520) & ")" & " " & MENSTR
                End If
            Else
                PLayNo(id).BackColor = Me.BackColor
            End If
            ' OLE colours with the high bit set name system colours rather than RGB values, so
            ' black is used for them instead of DISP_COMPCOLOR.
            If (System.Drawing.ColorTranslator.ToOle(PLayNo(id).BackColor) And &H80000000) Then
                PLayNo(id).ForeColor = System.Drawing.Color.Black
            Else
                PLayNo(id).ForeColor = System.Drawing.ColorTranslator.FromOle(DISP_COMPCOLOR(System.Drawing.ColorTranslator.ToOle(PLayNo(id).BackColor)))
            End If
        End If

        PLayNo(id).Text = MENSTR
        PLayNo(id).Visible = True

    End Sub

    ''' <summary>
    ''' Relabels every row. Only an F of False, as DispHole passes when N is 0, also places lblNo
    ''' below the last row, left of the board column.
    ''' </summary>
    Public Sub DispLayerAllNo(Optional ByRef F As Boolean = True)
        Dim n As Short
        For n = 0 To PL_TBL(0).PNo - 2
            Call DispLayerNo(n, F)
        Next

        If F = True Then Exit Sub
        lblNo.Top = ntop + (kheight * (PL_TBL(0).PNo - 1)) - 2
        lblNo.Left = kleft - lblNo.Width - 4

        lblNo.Visible = True
    End Sub

    ''' <summary>
    ''' Places lblColor(id) on row id's step and colours it from the palette entry of the TF_IX
    ''' entry that GetLayer returns for that row; errors are reported and execution resumes.
    ''' </summary>
    Private Sub DispColor(ByRef id As Short)
        Dim N As Short

        On Error GoTo DispColor_Err
        lblColor(id).Top = lblColor(0).Top + kheight * id
        lblColor(id).Left = lblColor(0).Left

        If GetVisible(id + 1) = True Then
            N = GetLayer(id + 1)
            lblColor(id).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(N).L_COL))
        Else
            N = GetLayer(id + 1)
            lblColor(id).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(TF_IX(N).L_COL))
        End If
        lblColor(id).Visible = True
        Exit Sub

DispColor_Err:
        MsgBox("frmPTN_PhLay!DispColor Error (" & ErrorToString() & ")")
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True as soon as any flagged TF_IX entry for PNo has KASI 0, and False when none
    ''' does, including when no entry matches PNo.
    ''' </summary>
    Private Function GetVisible(ByRef PNo As Short) As Boolean
        Dim n As Short

        On Error GoTo GetVisible_Err
        For n = 1 To 255
            If TF_IX(n).flg = 1 And TF_IX(n).PNo = PNo Then
                If TF_IX(n).KASI = 0 Then
                    GetVisible = True
                    Exit Function
                End If
            End If
        Next n

        GetVisible = False
        Exit Function

GetVisible_Err:
        MsgBox("frmPTN_PhLay!GetVisible Error (" & ErrorToString() & ")")
        Resume Next

    End Function

    ''' <summary>
    ''' With vis 1, writes KASI 1 to every flagged entry of the row through the active board file's
    ''' Tfix. For any other vis, a row visible at load (ivis 0) gets vis only on entries whose
    ''' load-time KASI was 0, which restores the earlier mix; a row hidden at load gets vis on
    ''' entries with L_ZOK 2, 12 or 31 to 140.
    ''' </summary>
    Private Sub SetVisible(ByRef PNo As Short, ByRef vis As Short)
        Dim n As Short

        For n = 1 To 255
            If TF_IX(n).flg = 1 And TF_IX(n).PNo = PNo Then
                If vis = 1 Then
                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(n, vis)
                Else
                    If ivis(PNo - 1) = 0 Then
                        If lvis(n) = 0 Then DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(n, vis)
                    Else
                        If TF_IX(n).L_ZOK = 2 Or TF_IX(n).L_ZOK = 12 Or _
                           (TF_IX(n).L_ZOK >= 31 And TF_IX(n).L_ZOK <= 140) Then
                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(n, vis)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The static arrays keep state between calls: tmpsid holds each row's land state and lst each
    ''' gap's hole value, as last drawn. px 99999 draws everything from PL_TBL. Any other point is
    ''' queried, and the picture is redrawn only if the result differs from the cache or F is True.
    ''' </summary>
    Public Sub DispLayer(ByVal px As Double, ByVal py As Double, ByRef sid As Short, Optional ByRef F As Boolean = False)
        Static tmpsid(63) As Short
        Static lst(62) As Short
        Dim clr As Short

        Dim toru As Boolean

        Dim cnt As Short
        Dim n As Short
        Dim id(63) As Short
        Dim holeIds(62) As Short


        On Error GoTo DispLayer_Err
        ' Drawing runs with Update off, followed by a single RePaint, so the finished picture
        ' appears at once.
        Me.P1Graphics.Update = False

        p_x = px
        p_y = py

        ' cnt is the last board row: PNo - 3, or 0 when PNo is 2 so that one row is still drawn.
        ' Example: PNo 6 draws board rows 0 to 3, holes 0 to 3 and lands 0 to 4.
        If PL_TBL(0).PNo = 2 Then
            cnt = 0
        Else
            cnt = PL_TBL(0).PNo - 3
        End If
        If px = 99999 Then
            For n = 0 To cnt
                Call DispLayerKiban(n, 0)
            Next

            For n = 0 To PL_TBL(0).PNo - 3
                ' Marking every hole as 1 means the next query's values are compared against "all
                ' drawn".
                lst(n) = 1
                Call DispLayerHole(n, 0)
            Next

            For n = 0 To PL_TBL(0).PNo - 2
                ' PL_TBL(n + 1).P_ZOK of 1 or 3 gives land state 3. A value of 2 gives state 2,
                ' unless the row's TF_IX entry has POJ 1, which gives state 0 and draws no land.
                ' Other values leave tmpsid as it was and draw no land, but every row still gets
                ' its label.
                Select Case PL_TBL(n + 1).P_ZOK
                    Case 1, 3
                        tmpsid(n) = 3
                        Call DispLayerLand(n, tmpsid(n))
                    Case 2
                        clr = GetLayer(n + 1)
                        If TF_IX(clr).POJ = 1 Then
                            tmpsid(n) = 0
                        Else
                            tmpsid(n) = 2
                            Call DispLayerLand(n, tmpsid(n))
                        End If
                End Select
                Call DispLayerNo(n)
            Next
        Else
            ' sid, the point and the first elements of id and holeIds go to CppDrcPckVer; those
            ' arrays are then read as the land state of each row and the hole value of each gap.
            Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPckVer(sid, px, py, id(0), holeIds(0))

            toru = False
            ' A change in any hole sets toru; the land states are checked only when all holes
            ' match.
            For n = 0 To PL_TBL(0).PNo - 3
                If (lst(n) <> holeIds(n)) Then
                    toru = True
                End If
            Next

            If toru = False Then
                For n = 0 To PL_TBL(0).PNo - 2
                    If tmpsid(n) <> id(n) Then
                        toru = True
                    End If
                Next
            End If


            If toru = True Or F = True Then
                ' Redraw order: outer land bands cleared, board rows, holes with a nonzero value,
                ' then lands with a nonzero state. The caches take the new values as they are
                ' drawn.
                Call DispLayerClear()

                For n = 0 To cnt
                    Call DispLayerKiban(n, 0)
                Next

                For n = 0 To PL_TBL(0).PNo - 3
                    lst(n) = holeIds(n)
                    If lst(n) <> 0 Then Call DispLayerHole(n, 0)
                Next

                For n = 0 To PL_TBL(0).PNo - 2
                    tmpsid(n) = id(n)
                    If tmpsid(n) <> 0 Then Call DispLayerLand(n, tmpsid(n))
                Next

            End If
        End If

        Me.P1Graphics.Update = True
        Me.P1Graphics.RePaint()
        Exit Sub

' Errors resume at the next statement without a message, so Update is still switched back on and
' the surface repainted.
DispLayer_Err:
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes the highlight border and the tip from the row in sly and resets it; nothing happens
    ''' when no row is highlighted.
    ''' </summary>
    Public Sub InitPhLay()
        If sly >= 0 Then
            PLayNo(sly).BorderStyle = System.Windows.Forms.BorderStyle.None

            sly = -1
            lblTip.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Draws column i: board rows 0 to i1, holes from row F(i) - 1 to t(i) - 2, and the column
    ''' number. Example: F(i) 2 and t(i) 5 draw holes in rows 1 to 3.
    ''' </summary>
    Private Sub dis(ByRef F() As Short, ByRef t() As Short, ByRef i As Short, ByRef i1 As Short)
        Dim N As Short

        For N = 0 To i1
            Call DispLayerKiban(N, i)
        Next

        For N = F(i) - 1 To t(i) - 2
            Call DispLayerHole(N, i)
        Next
        Call DispLayerSeq(i)
    End Sub

    ''' <summary>
    ''' Draws columns 0 to N - 1 inside one Update off/on pair; it does not repaint the surface
    ''' itself.
    ''' </summary>
    Private Sub DispHoleAll(ByRef F() As Short, ByRef t() As Short, ByRef N As Short, ByVal i1 As Short)
        Dim i As Short

        P1Graphics.Update = False
        For i = 0 To N - 1
            Call dis(F, t, i, i1)
        Next
        P1Graphics.Update = True
    End Sub

    Public Sub DispHole(ByRef F() As Short, ByRef t() As Short, ByRef N As Short, Optional ByRef one As Short = -1)
        Dim idx As Short
        Dim i As Short
        Dim e As Short

        ' e is the last board row, worked out the same way as cnt in DispLayer.
        If PL_TBL(0).PNo = 2 Then
            e = 0
        Else
            e = PL_TBL(0).PNo - 3
        End If

        Select Case N
            ' N of 0 hides every control, clears the surface, labels the rows without highlights
            ' (placing lblNo), and draws board column 0.
            Case 0
                Dim cont As System.Windows.Forms.Control

                'UPGRADE_WARNING: オブジェクト Me.Controls() の既定プロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm をクリックしてください。
                For Each cont In Me.Controls
                    cont.Visible = False
                Next

                P1Graphics.Cls()
                Call DispLayerAllNo(False)
                For i = 0 To e
                    Call DispLayerKiban(i, 0)
                Next

            ' A negative N narrows the form by one column less than its magnitude: N -3 calls
            ' SetWidth(-2).
            Case Is < 0
                Call SetWidth(N + 1)
            Case Is > 0
                ' For a positive N, one = -1 widens the form by N - 1 columns (column 0 already
                ' fits), rebuilds the graphics for the new size and draws every column. one = -2
                ' adds a single column when N is greater than 1 and draws them all. Any other
                ' value draws only column one, with no resize.
                Select Case one
                    Case -1
                        Call SetWidth(N - 1)
                        P1Graphics.CreateGraphics(Me)
                        Call DispHoleAll(F, t, N, e)
                    Case -2
                        If N > 1 Then
                            Call SetWidth(1)
                            P1Graphics.CreateGraphics(Me)
                        End If
                        Call DispHoleAll(F, t, N, e)
                    Case Else
                        idx = one
                        Call dis(F, t, idx, e)
                End Select
        End Select

    End Sub

    Private Sub frmPTN_PhLay_InitString()
        ' An error in any lookup skips just that assignment and the rest still run.
        On Error Resume Next

        ' 「断面層」
        Me.Text = ResourcesGetString(4852)

        ' 「凡例」
        fraHanrei.Text = ResourcesGetString(3565)

        ToolTip1.SetToolTip(cmdClose, ResourcesGetString(3567))

        ' 「内層 導通」
        Label4.Text = ResourcesGetString(3347)
        ToolTip1.SetToolTip(Label4, ResourcesGetString(3347))

        ' 「内層 クリア」
        Label3.Text = ResourcesGetString(3346)
        ToolTip1.SetToolTip(Label3, ResourcesGetString(3346))

        ' 「信号 ランド」
        Label2.Text = ResourcesGetString(3078)
        ToolTip1.SetToolTip(Label2, ResourcesGetString(3078))

        ' 「ビア」
        Label1.Text = ResourcesGetString(2306)

        ' 「凡例を表示」
        cmdOpen.Text = ResourcesGetString(3566)
        ToolTip1.SetToolTip(cmdOpen, ResourcesGetString(3566))
    End Sub
End Class
