' A multi-mode tool window whose layout and behaviour depend on the mode code in wx(10), which
' must be set before the form loads. Mode 0 shows the MEJA panel, mode 4 the CHK_H panel, mode 5
' the LONG_H panel with an angle list and a D-code list, and mode 6 the ZOKUSEI panel backed by an
' IPP parameter file. Handlers write the user's choices back into the shared wx/wy slots and other
' module-level globals. FormClosing undoes per-mode drag drawing, saves the window position for
' modes 0 and 6, unlocks the menu and resets MENU_code to 999. Every KeyDown handler forwards to
' key_in_proc.
Imports Common
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class HOLE_OTHR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a size label for code id: its own layer's D-code size, resource text 365, then the
    ''' layer-7 D-code size and ")". ST_TABL(0).SCD holds the entry count. If nothing matches, the
    ''' For leaves idx at count+1, so r indexes one past the last entry. Example: count 3 and id
    ''' found at entry 2 gives r = 2.
    ''' </summary>
    Private Function GetSCSize(ByRef id As Short) As String
        Dim r As Short
        GetSCSize = ""
        Dim idx As Short
        For idx = 1 To ST_TABL(0).SCD
            If ST_TABL(idx).SCD = id Then
                Exit For
            End If
        Next
        r = idx

        ' A non-negative PrtTyp takes the record from BTF_DT, a negative one from TF_DT. It is
        ' unpacked into WW1(0) before GetLandLayer2 runs.
        If PData(0).PrtTyp >= 0 Then
            TFDT = BTF_DT(PData(0).Index)
        Else
            TFDT = TF_DT(PData(0).Index)
        End If
        GETFIELD_TFDT(TFDT, WW1(0))
        idx = GetLandLayer2(id)
        Dim DCD As Short = ST_TABL(r).DC(idx)
        Dim Size As String = ""
        ' When the layer is already 7, only the layer-7 size follows the resource text, so that
        ' size is not repeated twice.
        If idx <> 7 Then
            Dim _dcsize As String = GetDCSize(DCD)
            Size &= _dcsize & ResourcesGetString(365) '下地合成寸法"から("
            DCD = ST_TABL(r).DC(7)
            _dcsize = GetDCSize(DCD)
            Size &= _dcsize & ")"
        Else
            Size = ResourcesGetString(365)
            DCD = ST_TABL(r).DC(7)
            Dim _dcsize As String = GetDCSize(DCD)
            Size &= _dcsize & ")"
        End If
        GetSCSize = Size

    End Function

    Private Sub chkZType_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkZType.CheckStateChanged
        ' Prp_ZTyp takes the raw CheckState value: 0 unchecked, 1 checked, 2 indeterminate. In
        ' menu 31 with a selection, CMouseDown is replayed with the stored Prp_ZTSI/Prp_ZTSS
        ' arguments so the new type applies to it at once.
        Prp_ZTyp = chkZType.CheckState
        If MENU_code = 31 And SEL_SP(0) > 0 Then
            CMouseDown(Prp_ZTSI(0), Prp_ZTSI(1), Prp_ZTSS(0), Prp_ZTSS(1), Prp_ZTSI(2))

        End If

    End Sub

    Private Sub CMD_END_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_END.Click
        ' The close is refused in the same two states that FormClosing cancels.
        If MENU_code = 41 And BB = 1 Then Exit Sub
        If MENU_code = 100 And SEL_ORG_SW = 1 Then Exit Sub
        Me.Close()
    End Sub
    Private Sub CMD_END_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMD_END.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division moves the modifier bits down to the VB6 Shift mask: Shift &H10000
        ' becomes 1, Control 2, Alt 4. Example: Ctrl+A has KeyData &H20041, which gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
    Private Sub CMD_GO_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMD_GO.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
    Private Sub CMD_NEXT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_NEXT.Click
        Dim wflg As Short
        If SEL_SP(0) > 0 Then
            ' With a selection active, CDISP_BLOCK is called with flag 0 and GO is disabled until
            ' something new is picked.
            wflg = 0 : CDISP_BLOCK(wflg, RP_TBL_CNT + 1, 0, 0, 0)
            CMD_GO.Enabled = False
        End If
        DISP_SEL_INIT()
        SEL_MODE_SW = 0
        SELECT_BOX_DATA_SET("ALL", -1, 0)

        ' wx(11) = -1 is the same value Load starts with, so the next pick begins fresh.
        wx(11) = -1
        If SEL_SP(0) = 0 Then PData(0).ResetLine()
        ' Timer1 restarts only while mini_win_ON(12) says this form is open. Load sets that flag
        ' to Show and FormClosing sets it to Hide.
        If mini_win_ON(12) = ShowStatus.Show Then Timer1.Enabled = True
        Exit Sub
    End Sub
    Private Sub DCODE_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DCODE.SelectedIndexChanged
        ' Entries are built in Load as "D<code>  ,R=<r>", so the search for the comma starts after
        ' the leading D.
        Dim c1 As Short = InStr(2, DCODE.Text, ",")
        ' Empty text or text without a comma is replaced by resource text 654 and nothing else
        ' changes.
        If DCODE.Text = "" Or c1 = 0 Then
            DCODE.Text = ResourcesGetString(654) : Exit Sub
        End If
        ' Keeps the text between the D and the comma. Example: "D12  ,R=0.2" has the comma at
        ' position 6, so Mid takes 4 characters and c1 becomes 12.
        c1 = CShort(Mid(DCODE.Text, 2, c1 - 2))

        Dim i As Short
        For i = 1 To DC_TBL(0).cd
            ' A matching code sets wx(5) to the code and wy(5) to its R(0), and zh(4) gets a
            ' quarter of that. Example: R = 0.2 gives 0.05.
            If c1 = DC_TBL(i).cd Then
                wx(5) = c1
                wy(5) = DC_TBL(i).R(0)
                HABA.Text = ResourcesGetString(4592) & wy(5) & "mm"
                zh(4).Text = wy(5) / 4
            End If
        Next
    End Sub
    Private Sub DCODE_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DCODE.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        key_in_proc(KeyCode, Shift)
    End Sub
    Private Sub DCODE_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DCODE.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Every typed character is discarded, so DCODE can only change by choosing from its list.
        KeyAscii = 0

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub HOLE_OTHR_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        key_in_proc(KeyCode, Shift)
    End Sub
    ''' <summary>
    ''' Default parameters written to a new or empty IPP file. DUMY(0) to DUMY(6) are zeroed so the
    ''' stored record has no leftover values.
    ''' </summary>
    Private Sub Init_Para()
        IP.er = 4.8
        IP.h = 1.6
        IP.t = 12.0#
        IP.F = 1
        IP.Mflg = 0
        IP.Fact = 0
        IP.HFLG = 0

        Dim I As Single
        For I = 0 To 6
            IP.DUMY(I) = 0
        Next I
    End Sub
    Private Sub HOLE_OTHR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With On Error Resume Next, any failing step below is skipped silently and loading
        ' carries on.
        On Error Resume Next
        Initialize()
        InitializeControls()
        HOLE_OTHR_InitString()

        Dim mesrment, top_sc, left_sc, button_sc As Single
        SetCharset(Me)
        ' MENU_code is saved before UNLOAD_MINI_FORM(1) and restored after it, so the caller's
        ' menu code survives that call.
        Dim sv_mc As Short = MENU_code
        UNLOAD_MINI_FORM(1)   ' 座標
        MENU_code = sv_mc
        ' The form is parked three screen heights down while the panels are laid out. It is
        ' positioned properly further below.
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 3
        Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 3
        mesrment = Me.Height
        top_sc = Me.Width
        left_sc = Me.Left
        button_sc = Me.Top
        Me.Top = button_sc

        Me.Height = mesrment
        Me.Width = top_sc
        first_sw = 0
        back_text = ""
        ' Marks this window as open. CMD_NEXT checks this flag, and FormClosing sets it back to
        ' Hide.
        mini_win_ON(12) = ShowStatus.Show
        UPDA_SW = 0
        BR_SW = 0

        wx(11) = -1
        Timer2.Interval = 500

        ' Mode 0 forces the Z-type box on and hides it. The form is sized to fit MEJA plus the end
        ' button below it.
        If wx(10) = 0 Then
            Me.Text = ResourcesGetString(5987)
            chkZType.CheckState = CheckState.Checked
            MEJA.Top = 4
            MEJA.Left = 4
            chkZType.Visible = False
            CMD_END.Top = MEJA.Height + 10
            CMD_END.Left = MEJA.Width - CMD_END.Width - 5
            Me.Width = Me.Width - Me.ClientRectangle.Width + MEJA.Width + 8
            Me.Height = Me.Height - Me.ClientRectangle.Height + CMD_END.Top + CMD_END.Height + 4
            BR_SW = 0
            Measure.CheckState = CheckState.Unchecked
            measure_F = False
            LenOP(1).Checked = True
            Rfrsh = False
            Back_Drag = 0
            CMD_MNext.Visible = False
            NX_flg = 0
        End If

        ' Modes 4 and 5 close AP_TBL if it is shown and lock the menu. MENU_code is restored once
        ' more after MENU_LOCK_ON, then each mode seeds its own wx slots.
        If wx(10) = 4 Then 'SW
            If mini_win_ON(10) = ShowStatus.Show Then
                AP_TBL.Close()
            End If
            MENU_LOCK_ON()
            MENU_code = sv_mc
            Me.Text = ResourcesGetString(2048)
            CHK_H.Top = 4
            CHK_H.Left = 4
            CMD_END.Top = 172
            CMD_END.Left = 106
            Me.Width = 197
            Me.Height = 225
            wx(4) = 0
            wx(5) = 0
            wx(6) = 10
        End If
        If wx(10) = 5 Then '巾指定
            If mini_win_ON(10) = ShowStatus.Show Then
                AP_TBL.Close()
            End If
            MENU_LOCK_ON()
            MENU_code = sv_mc
            Me.Text = ResourcesGetString(6506)
            LONG_H.Top = 0
            LONG_H.Left = 4
            CMD_END.Top = 193
            CMD_END.Left = 108
            Me.Width = 200
            Me.Height = 243
            wx(4) = 1
            wx(6) = 0
            wx(7) = 10
            wy(7) = 0.1
            wx(8) = 1
        End If

        ' Mode 6 keeps the current D_code in SV_DCD and loads the IPP file, which has the same
        ' name as B_FILE_NAME with extension IPP.
        If wx(10) = 6 Then ' 属性
            SV_DCD = D_code
            Me.Text = ResourcesGetString(3954)
            Prp_ZTyp = 0
            ZOKUSEI.Top = 4
            ZOKUSEI.Left = 4
            CMD_END.Top = 184
            chkZType.Visible = True
            Me.Width = 98 * 2 + 4
            Me.Height = 117 * 2
            Dim m_ipp As String
            IPfnm = ChangeExtention(B_FILE_NAME, "IPP")
            m_ipp = Dir(IPfnm)
            ' A missing or zero-length file gets the defaults from Init_Para written to it.
            ' Otherwise the stored record is read.
            If Not GetFileExists(IPfnm) OrElse GetFileSize(IPfnm, -1) = 0 Then
                Init_Para()
                BinaryPut(IPfnm, IP)
            Else
                BinaryGet(IPfnm, IP)
            End If
            IPer = IP.er
            IPH = IP.h
            IPt = IP.t
            IPF = IP.F
            IPMMflg = IP.Mflg
            IPflg = IP.HFLG
            IPFACT = IP.Fact
            ' With Mflg set, the working height is divided by 1000 (35 becomes 0.035), but IP.h
            ' itself keeps the entered value.
            If IPMMflg Then
                IPH = IPH / 1000.0#
            End If
        End If

        CMD_NEXT.Visible = False
        ' PrpWinT = 999999 means no position has been saved yet. Modes 0 and 6 reuse the position
        ' saved at their last close, pulled back inside MIRACLE_1. Other cases dock at the right
        ' and bottom of MIRACLE_1.
        If (wx(10) = 6 Or wx(10) = 0) And PrpWinT <> 999999 Then
            Me.Left = PrpWinL
            Me.Top = PrpWinT
            If Me.Left < 0 Then Me.Left = MIRACLE_1.Left
            If Me.Left > MIRACLE_1.Left + MIRACLE_1.Width - Me.Width Then
                Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 3
            End If
            If Me.Top < 0 Then Me.Top = MIRACLE_1.Top
            If Me.Top > MIRACLE_1.Height - Me.Height Then
                Me.Top = MIRACLE_1.Top + MIRACLE_1.Height - Me.Height
            End If
        Else
            Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 3
            Me.Top = MIRACLE_1.Height - Me.Height
        End If

        If wx(10) = 5 Then
            KAKUDO.Items.Add(ResourcesGetString(724))
            KAKUDO.Items.Add(ResourcesGetString(732))
            KAKUDO.Items.Add(ResourcesGetString(739))
            KAKUDO.Items.Add(ResourcesGetString(746))
            KAKUDO.Text = ResourcesGetString(5277)

            Dim i As Single
            For i = 1 To DC_TBL(0).cd
                ' Only codes below 10000 are considered, and only typ 0 codes are listed. The
                ' current D_code preselects the width whatever its typ, and a zero R(0) falls back
                ' to 0.08 mm.
                If DC_TBL(CInt(i)).cd < 10000 Then
                    If DC_TBL(CInt(i)).typ = 0 Then DCODE.Items.Add("D" & CStr(DC_TBL(CInt(i)).cd) & "  ,R=" & CStr(DC_TBL(CInt(i)).R(0)))
                    If D_code = DC_TBL(CInt(i)).cd Then
                        wx(5) = D_code
                        wy(5) = DC_TBL(i).R(0)
                        If wy(5) = 0 Then wy(5) = 0.08
                        HABA.Text = ResourcesGetString(4592) & wy(5) & "mm"
                        zh(4).Text = wy(5) / 4
                    End If
                End If
            Next i
        End If
        Me.Visible = True
        ' DoEvents lets the form paint before NETF_LIST is opened as a form owned by this one in
        ' mode 6.
        Application.DoEvents()
        If wx(10) = 6 And M_USER_SW = 1 And NETS(0).X > 0 Then
            VB6.ShowForm(NETF_LIST, 0, Me)
        End If
        Me.BringToFront()
        Exit Sub
    End Sub
    Private Sub HOLE_OTHR_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Setting Cancel to 1 converts to True, which keeps the form open while those menu states
        ' are active.
        If MENU_code = 41 And BB = 1 Then eventArgs.Cancel = 1 : Exit Sub
        If MENU_code = 100 And SEL_ORG_SW = 1 Then eventArgs.Cancel = 1 : Exit Sub

        If wx(10) = 4 Then
            ' If a drag is still flagged in mode 4, white marker circles at points 0 and 1 and the
            ' line between them are queued as after-draw items, and the drag flag is cleared.
            If DRAG_FF_SW = 1 Then
                work_dw.P1Graphics.DrawWidth = 1
                work_dw.Disp.AfterDraw.AddCircle("MM", wx(0), wy(0), &HFFFFFF, DOT1_SIZE * 5, 1, False)
                work_dw.Disp.AfterDraw.AddLine("MM", wx(0), wy(0), wx(1), wy(1), &HFFFFFF, 1)
                work_dw.Disp.AfterDraw.AddCircle("MM", wx(1), wy(1), &HFFFFFF, DOT1_SIZE * 5, 1, False)
                DRAG_FF_SW = 0
            End If
            px(0) = 0
            ' A positive wx(12) is copied back into ACT_SOU_NO.
            If wx(12) > 0 Then ACT_SOU_NO = wx(12)
        End If

        If wx(10) = 5 Then
            If DRAG_FF_SW = 1 Then
                work_dw.P1Graphics.DrawWidth = 1
                ' The rectangle is centred on wx(0),wy(0) with half-sizes wx(1),wy(1).
                work_dw.Disp.AfterDraw.AddRect("MM", wx(0) - wx(1), wy(0) - wy(1), wx(0) + wx(1), wy(0) + wy(1), &HFFFFFF, 1, False)
                DRAG_FF_SW = 0
            End If
        End If

        If wx(10) = 4 Or wx(10) = 5 Then MENU_code = 999 : MENU_NAME_DISP()

        If wx(10) = 6 Then
            If SEL_SP(0) > 0 Then
                SELECT_DATA_clear(1)
                DISP_SEL_INIT()
            End If
            ' Mode 6 removes its "DLWD" after-draw item and hides the parameter panel before
            ' saving its position.
            work_dw.Disp.AfterDraw.DelItem("DLWD")
            IpPara.Visible = False
            PrpWinT = Me.Top
            PrpWinL = Me.Left
        End If

        If wx(10) = 0 Then
            Timer2.Enabled = False

            ' The selection is cleared here only when SEL_ORG_SW is 0.
            If SEL_ORG_SW = 0 And SEL_SP(0) > 0 Then
                SELECT_DATA_clear(1)
                SEL_SP(0) = 0
                DRAG_FF_SW = 0
                DRAG_FF_ZSW = 0
                NX_flg = 0
            End If
            PrpWinT = Me.Top
            PrpWinL = Me.Left
        End If

        MENU_LOCK_OFF()
        DISP_SEL_INIT()

        ' Only modes 0 and 6 trigger a full redraw. All modes then end with menu code 999 and a
        ' refreshed menu name and message.
        If wx(10) = 0 Or wx(10) = 6 Then
            REDRAW_WIN()
        End If
        mouse_move_lock_sw = 0
        mini_win_ON(12) = ShowStatus.Hide
        svMenu = 999
        MENU_code = 999
        MSG_DISP(999)
        MENU_NAME_DISP()
    End Sub
    Private Sub IPokno_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _IPokno_1.Click, _IPokno_0.Click
        ' Index 0 is OK and any other index cancels. The size and hidden panel are restored first,
        ' so a failed check below leaves the panel closed with nothing saved.
        Dim Index As Short = CollectionUtility.GetSelectedIndex(Of Button)(eventSender, IPokno)

        IpPara.Visible = False
        Me.Width = IPWdt
        Me.Height = IPHgt

        If Index = 0 Then 'OKボタン
            ' Each of er, h and t must be above zero, and the factor must lie from 0 to 5 (6 is
            ' rejected). The first bad field beeps and takes focus.
            IPer = Val(_Txt1_0.Text)
            If IPer <= 0 Then Beep() : _Txt1_0.Focus() : Exit Sub
            IPH = Val(_Txt1_1.Text)
            If IPH <= 0 Then Beep() : _Txt1_1.Focus() : Exit Sub
            If IPMMflg Then
                IPH = IPH / 1000.0#
            End If
            IPt = Val(_Txt1_2.Text)
            If IPt <= 0 Then Beep() : _Txt1_2.Focus() : Exit Sub
            IPFACT = Val(_Txt1_3.Text)
            If IPFACT < 0 Or IPFACT > 5 Then Beep() : _Txt1_3.Focus() : Exit Sub
            If CheckIP.Checked Then
                IPflg = 1
            Else
                IPflg = 0
            End If
            IP.HFLG = IPflg
            IP.Fact = IPFACT
            ' SetIP runs after HFLG and Fact are stored in IP but before er, h and t are. IP.h is
            ' written from the raw text, so the file keeps the entered unit rather than the
            ' divided one.
            SetIP()
            IP.er = IPer
            IP.h = Val(_Txt1_1.Text)
            IP.t = IPt
            IP.F = IPF
            IP.Mflg = IPMMflg
            BinaryPut(IPfnm, IP)
        End If
    End Sub
    Private Sub JIKU_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles JIKU.CheckedChanged
        ' CheckedChanged fires for both options, so only the one becoming checked acts. Index 0
        ' thickens the XJ lines and sets wx(4) = 0. Index 1 thickens the YJ lines and sets wx(4) =
        ' 1.
        If eventSender.Checked Then
            Dim Index As Short = JIKU.GetIndex(eventSender)
            Dim i As Short
            If Index = 0 Then
                JIKU(0).ForeColor = System.Drawing.ColorTranslator.FromOle(Vb6Enum_MODULE.Vb6Color.vbRed)
                JIKU(1).ForeColor = System.Drawing.Color.Black
                For i = 0 To 2
                    XJ(i).BorderWidth = 2
                Next i
                For i = 0 To 2
                    YJ(i).BorderWidth = 1
                Next i
                wx(4) = 0
            Else
                JIKU(0).ForeColor = System.Drawing.Color.Black
                JIKU(1).ForeColor = System.Drawing.ColorTranslator.FromOle(Vb6Enum_MODULE.Vb6Color.vbRed)
                For i = 0 To 2
                    XJ(i).BorderWidth = 1
                Next i
                For i = 0 To 2
                    YJ(i).BorderWidth = 2
                Next i
                wx(4) = 1
            End If
        End If
    End Sub
    Private Sub JIKU_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles JIKU.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim Index As Short = JIKU.GetIndex(eventSender)
        key_in_proc(KeyCode, Shift)
    End Sub
    Private Sub KAKUDO_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KAKUDO.SelectedIndexChanged
        Dim ka As Single

        ' Only the first character is read as a number, so an item starting with "4" sets wx(4) =
        ' 4. Text starting with a non-digit gives 0 and is ignored.
        ka = Val(Strings.Left(KAKUDO.Text, 1))
        If ka = 0 Then Exit Sub
        wx(4) = ka

    End Sub
    Private Sub KAKUDO_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KAKUDO.Enter
        ' On entry the whole text is selected, and the current value is saved as the fallback for
        ' a rejected Enter.
        KAKUDO.SelectionStart = 0
        KAKUDO.SelectionLength = Len(KAKUDO.Text)

        first_sw = 0
        back_text = KAKUDO.Text

    End Sub
    Private Sub KAKUDO_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles KAKUDO.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        key_in_proc(KeyCode, Shift)
    End Sub
    Private Sub KAKUDO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles KAKUDO.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter is swallowed. A value outside 0 to 360 restores back_text and beeps.
        If KeyAscii = 13 Then
            KeyAscii = 0
            first_sw = 0

            Dim ka As Single = Val(KAKUDO.Text)
            If ka < 0 Or ka > 360 Then GoTo NOT_STN
        End If

        Dim retf As Short = 1
        ' MOJI_CHECK drops characters it rejects. The first accepted key after first_sw is reset
        ' records the pre-edit text. After a valid Enter that reset makes the accepted value the
        ' new fallback.
        MOJI_CHECK(KeyAscii, retf)
        If retf < 0 Then KeyAscii = 0 : GoTo ENDLBL
        If first_sw Then GoTo ENDLBL
        back_text = KAKUDO.Text
        first_sw = 1
        GoTo ENDLBL

NOT_STN:
        KAKUDO.Text = back_text
        Beep()

ENDLBL:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
End Class
