' Handles key presses and clicks on this form's input boxes and row labels. Each L1–L7 click
' handler passes the same guards, calls Reset_Renamed, shows one of F5, F4, F6, F7, F15, F23 or
' F10, disables F1, F2, F11 and F14, and focuses an input box. The Gyo, GRP and Gcol key handlers
' check the text on Return, hide their container and enable the four again. Clicks on the Lb1–Lb5
' row labels set the shared state (Isave, Psave, Click_Renamed, Delf/Delp). Changes to TNet are
' copied to ONet through Ptbl, and Hflg is set to 1.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common.UpgradeUtility

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Kexe is cleared before the Cmd1 click handler is reused on close, because every click
    ''' handler in this file exits while Kexe is nonzero.
    ''' </summary>
    Private Sub Netmain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Kexe = 0
        Cmd1_Click(Cmd1, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Esc clears Gcol. Return takes the trimmed text as GRPcol, and the text may be up to 30
    ''' characters. Other keys are dropped if their code is below 33 or above 255, except Backspace,
    ''' Return and ShiftKey (code 16).
    ''' </summary>
    Private Sub Gcol_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Gcol.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim fmat2 As String
        Dim i As Short
        Dim GRPstr, BSTR As String ' 1997/07/09

        fmat2 = ""
        GRPstr = ""
        BSTR = ""

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Gcol.Text = ""
        ElseIf KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Return And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And (KeyAscii < 33 Or KeyAscii > 255) Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 'CR
            fmat2 = Trim(Gcol.Text)
            ' Text that is too long leaves F19 visible and the other controls disabled, so the
            ' user can correct it.
            If Len(fmat2) > 30 Then
                MsgBox(fmat2 & ResourcesGetString(471), , ResourcesGetString(5971))
            Else
                F19.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                If fmat2 <> "" Then
                    Click_Renamed = 6
                    ' Click_Renamed is already 6 when this exits. Exit Sub also skips the
                    ' write-back at the end, so the Return key is not marked Handled.
                    If Trim(TNet(Psave).Sig) = "" Then Exit Sub
                    ' '97.7.9 ADD
                    If Npara.SigZeroflg = 1 Then
                        ' The value is split into GRPstr and BSTR, and BSTR is left-padded with
                        ' zeros to SigZerolen. Example: with SigZerolen 4, GRPstr "A" and BSTR
                        ' "7", i is 3 and fmat2 becomes "A0007". An empty BSTR, or one already
                        ' that long, leaves fmat2 unchanged.
                        Call MojiSep(fmat2, GRPstr, BSTR)
                        If BSTR <> "" And Len(BSTR) < Npara.SigZerolen Then
                            i = Npara.SigZerolen - Len(BSTR)
                            fmat2 = GRPstr & New String("0", CInt(i)) & BSTR
                        End If
                    End If
                    '-------------------------------------------------------
                    F3.Visible = True
                    ' F3 is placed next to row 10 and aligned with the Lb6 column.
                    F3.Left = Lb6(0).Left
                    F3.Top = Lb5(10).Top
                    ' The comparison is done in twips. If F3's bottom would pass F2's height, F3
                    ' is moved up so that its bottom sits 40 twips above that height. The result
                    ' is then converted back to pixels.
                    If VB6.PixelsToTwipsY(F3.Top) + VB6.PixelsToTwipsY(F3.Height) > VB6.PixelsToTwipsY(F2.Height) Then F3.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(F2.Height) - VB6.PixelsToTwipsY(F3.Height) - 40)
                    '---------------------------------------------
                    cflg = 0 ' 1997/08/21
                    ' The thirteen Opt1 options (0 to 12) are unchecked after GRPcol is set, so no
                    ' option stays checked from an earlier choice.
                    GRPcol = fmat2
                    For i = 0 To 12 ' '97.09.04 ADD
                        Opt1(i).Checked = False
                    Next
                End If
            End If
        End If
        ' A KeyAscii of 0 becomes a null character and is marked Handled, so the TextBox drops the
        ' key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Esc clears GRP. Codes 1 to 32 are dropped, except Backspace, Return and ShiftKey. Unlike
    ''' Gcol, codes above 255 pass. On Return, trimmed text of up to 10 characters is passed to
    ''' GRPset.
    ''' </summary>
    Private Sub GRP_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles GRP.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim LGRP As String
        Dim i As Short ' 1997/06/03
        LGRP = ""

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            GRP.Text = ""
        ElseIf KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Return And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And KeyAscii <> System.Windows.Forms.Keys.Escape And (KeyAscii > 0 And KeyAscii < 33) Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            LGRP = Trim(GRP.Text)
            If Len(LGRP) > 10 Then
                MsgBox(LGRP & ResourcesGetString(438), , ResourcesGetString(5971))
            Else
                F9.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                If LGRP <> "" Then
                    ' Both branches move focus to L6. A True result from GRPset only adds a
                    ' message naming the entered value.
                    If GRPset(LGRP) Then
                        MsgBox(ResourcesGetString(4720) & LGRP & ResourcesGetString(1478), , ResourcesGetString(5971)) ' '99.10.4 ADD
                        L6.Focus()
                    Else
                        L6.Focus() ' '97.02.24
                    End If
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits 0 to 9 (Keys.D0 to Keys.D9 match their ASCII codes 48 to 57), Backspace, Return,
    ''' Esc and ShiftKey get through. On Return the number becomes the first displayed row, and the
    ''' VS1 scrollbar is moved to match.
    ''' </summary>
    Private Sub Gyo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Gyo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim sc As Integer

        On Error GoTo ErrorHandler

        If KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Return And KeyAscii <> System.Windows.Forms.Keys.ShiftKey And KeyAscii <> System.Windows.Forms.Keys.Escape And (KeyAscii < System.Windows.Forms.Keys.D0 Or KeyAscii > System.Windows.Forms.Keys.D9) Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then 'Esc
            Gyo.Text = ""
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            Dim AA As String
            AA = Trim(Gyo.Text)
            ' An empty entry closes F5 without moving.
            If AA = "" Then 'Enter
                F5.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
            Else
                If Len(AA) > 5 Then
                    MsgBox(ResourcesGetString(5474), , ResourcesGetString(1562))
                Else
                    ' The accepted range is 0 to Tend. An entry of 0 becomes Tend+1, which is
                    ' placed past the last row without clamping.
                    sc = Val(Gyo.Text)
                    If sc < 0 Or sc > Tend Then
                        MsgBox(ResourcesGetString(5474), , ResourcesGetString(1562))
                    Else
                        If sc = 0 Then
                            sc = Tend + 1
                        Else
                            ' The start is clamped so that Hcnt rows still fit. Example: Tend 100,
                            ' Hcnt 20, entry 90 gives 110 > 100, so sc becomes 81 and rows 81 to
                            ' 100 are shown.
                            If sc + Hcnt > Tend Then sc = Tend - Hcnt + 1
                        End If
                        F5.Visible = False
                        F1.Enabled = True
                        F2.Enabled = True
                        F11.Enabled = True
                        F14.Enabled = True
                        Bufp = sc
                        ' Scrol is 0 only while VS1.Value is assigned, so any code that checks
                        ' Scrol during that change sees 0.
                        Scrol = 0
                        ' The row is scaled into the scrollbar's usable range. Example: Maximum
                        ' 1000, LargeChange 10, Bufend 120, Hcnt 20, sc 81 gives 80*991/100 =
                        ' 792.8, which is stored as 793. Results below 1 are raised to 1.
                        sc = (sc - 1) * (VS1.Maximum - VS1.LargeChange + 1) / (Bufend - Hcnt)
                        If sc < 1 Then sc = 1
                        VS1.Value = sc
                        Scrol = 1
                        ' Adisp is called only after Bufp and VS1 both hold the new position.
                        Adisp()
                        L1.Focus()
                    End If
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        Exit Sub
' The handler reports the error and offers DiskSave when Hflg is nonzero. Resume Next then carries
' on with the statement after the one that failed.
ErrorHandler:
        MsgBox("Gyo_KeyPress " & Err.Number & ": " & ErrorToString, , ResourcesGetString(1562))
        If Hflg <> 0 Then If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then DiskSave()
        Resume Next
    End Sub

    ''' <summary>
    ''' Click_Renamed is reset to 0 before any guard, so even a rejected click clears it. The
    ''' handler also exits when Tend &lt;= Hcnt, because then every row already fits and there is
    ''' nothing to jump to.
    ''' </summary>
    Private Sub L1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L1.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        ' 1996/11/22
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        '----------------------------------------------------------------------------------------------------------------
        If Tend <= Hcnt Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        ' F5 is shown at a fixed pixel position. F4, F6 and F23 use the same position.
        F5.Top = 104
        F5.Left = 133
        F5.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Gyo.Text = ""
        Gyo.Focus()
    End Sub

    ''' <summary>
    ''' Any key on L1 is swallowed and turned into an L1 click. L2 to L7 follow the same pattern.
    ''' </summary>
    Private Sub L1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L1_Click(L1, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike L1, L2 has no Tend/Hcnt check. It opens F4 with an empty Sig box.
    ''' </summary>
    Private Sub L2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L2.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        F4.Top = 104
        F4.Left = 133
        F4.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Sig.Text = ""
        Sig.Focus()
    End Sub

    Private Sub L2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L2_Click(L2, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' L3 opens F6 with an empty Ref box.
    ''' </summary>
    Private Sub L3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L3.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        F6.Top = 104
        F6.Left = 133
        F6.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Ref.Text = ""
        Ref.Focus()
    End Sub

    Private Sub L3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L3_Click(L3, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' L4 opens F7 with an empty Tan box.
    ''' </summary>
    Private Sub L4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L4.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        F7.Top = 104
        F7.Left = 133
        F7.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Tan.Text = ""
        Tan.Focus()
    End Sub

    Private Sub L4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L4_Click(L4, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' L5 opens F15 with LR_Button set to 3 and SyuFlg cleared. Unlike the others, it moves no
    ''' controls and focuses no input. BringToFront keeps F15 above the other controls.
    ''' </summary>
    Private Sub L5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L5.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        SyuFlg = 0
        LR_Button = 3 ' '97.06.04
        F15.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        F15.BringToFront()
    End Sub

    Private Sub L5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L5.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L5_Click(L5, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' L6 opens F23 with an empty Pswap box. GRP_KeyPress also sends focus to L6.
    ''' </summary>
    Private Sub L6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L6.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        F23.Top = 104
        F23.Left = 133
        F23.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        Pswap.Text = ""
        Pswap.Focus()
    End Sub

    Private Sub L6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L6_Click(L6, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' F10 and F3 are shown together at fixed pixel positions.
    ''' </summary>
    Private Sub L7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L7.Click
        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        F10.Location = New System.Drawing.Point(544, 200)
        F10.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        F3.Location = New System.Drawing.Point(620, 220) '97/05/09
        F3.Visible = True
        ' 1997/08/21
        cflg = 99
        For i As Short = 0 To 12
            Opt1(i).Checked = False
        Next
        cflg = 1
    End Sub

    Private Sub L7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        L7_Click(L7, New System.EventArgs())

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The distinct nonzero SGRP2 values of ONet(1..Dcnt) are listed in List2, between two resource
    ''' strings, and then F28 is shown.
    ''' </summary>
    Private Sub L8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L8.Click
        Dim Ck As Short ' '97.07.28 Integer To Short
        Dim P, P2, i As Short
        Dim P3 As Short
        Dim PinCK() As PinCK_PARA ' '97.07.28

        If F22.Visible Then Exit Sub
        Click_Renamed = 0 ' '97.02.13
        If SyuF = 1 Or Delf = 1 Or Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        ' '97.07.28
        Ck = 0
        P3 = 0
        List2.Items.Clear()
        List2.Items.Add((ResourcesGetString(3278)))

        ' PinCK(1..Ck) holds the values found so far, and element 0 is never used.
        ReDim PinCK(0)
        For i = 1 To Dcnt
            If ONet(i).SGRP2 = 0 Then GoTo Naki2
            ' A value equal to the previous row's skips the search. Any other value is searched
            ' for in PinCK before it is added. Example: SGRP2 values 3, 3, 5, 3, 0 give 3 added, 3
            ' skipped by the P3 test, 5 added, 3 found in PinCK and skipped, and 0 skipped, so
            ' List2 gets 3 and 5.
            If ONet(i).SGRP2 <> P3 Then
                P3 = ONet(i).SGRP2
                If Ck > 0 Then
                    For P = 1 To Ck
                        If P3 = PinCK(P).No Then
                            GoTo Naki2
                        End If
                    Next P
                End If
                Ck = Ck + 1
                ReDim Preserve PinCK(Ck)
                PinCK(Ck).No = ONet(i).SGRP2
            End If
            P = 0
Naki2:
        Next i
        ' With no grouped rows, a message is shown and F28 stays hidden, with F1, F2, F11 and F14
        ' still enabled.
        If Ck = 0 Then
            MsgBox(ResourcesGetString(8521), , ResourcesGetString(1562))
            Exit Sub
        End If
        For P = 1 To Ck
            List2.Items.Add(Trim(Str(PinCK(P).No)))
        Next

        List2.Items.Add((ResourcesGetString(1828))) ' '98.06.04

        ' F28's position is given in twips and converted to pixels.
        F28.Top = VB6.TwipsToPixelsY(1620)
        F28.Left = VB6.TwipsToPixelsX(9150)
        F28.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False

        BK_Name = "" '97.04.22
    End Sub

    ''' <summary>
    ''' Unlike L1 to L7, a key on L8 is only swallowed and does not trigger a click.
    ''' </summary>
    Private Sub L8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles L8.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works only while Delf is 1. Two clicks on Lb1 row numbers choose an inclusive range, and
    ''' after confirmation the flg value of every row in that range is toggled.
    ''' </summary>
    Private Sub Lb1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb1.Click
        Dim Index As Short = Lb1.GetIndex(eventSender)
        Dim Dummy As Integer ' 1996/11/06
        ' 1996/11/05
        If F22.Visible Then Exit Sub '95/09/06
        If SyuF = 1 Or Delf = 0 Or Trim(Lb1(Index).Text) = "" Or Trim(Lb2(Index).Text) = "" Then Exit Sub
        If Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        ' Delp picks the slot. The first click writes del(0) and copies it to del(1), and the
        ' second click overwrites del(1).
        del(Delp) = Val(Lb1(Index).Text)
        If Delp = 0 Then
            del(1) = del(0)
            Delp = Delp + 1
            Adisp()
            Msg.Text = ResourcesGetString(1441) & vbCrLf & ResourcesGetString(3890)
        Else
            ' The ends are ordered so that clicks in either direction work. Example: clicking 12
            ' and then 8 gives del(0)=8 and del(1)=12.
            If del(1) < del(0) Then
                Dummy = del(1)
                del(1) = del(0)
                del(0) = Dummy
            End If
            Adisp()
            ' Delf and Delp are set to 0 before the question is asked, so further Lb1 clicks are
            ' ignored until the range is done.
            Delf = 0
            Delp = 0
            If MsgBox(ResourcesGetString(6101), MsgBoxStyle.YesNo, ResourcesGetString(3678)) = MsgBoxResult.Yes Then
                Hflg = 1
                For Dummy = del(0) To del(1)
                    ' flg values 0 and 1 become 2, and 2 becomes 1. Each change is copied to ONet
                    ' through Ptbl, and Hflg is set.
                    Select Case TNet(Dummy).flg
                        Case 0, 1
                            TNet(Dummy).flg = 2
                        Case 2
                            TNet(Dummy).flg = 1
                    End Select
                    ONet(Ptbl(Dummy)).flg = TNet(Dummy).flg
                Next Dummy
            End If
            Adisp()
            ' Delf returns to 1 whatever the answer was, so the user can pick the next range
            ' straight away.
            Delf = 1
            Delp = 0
            Msg.Text = ResourcesGetString(3222)
        End If
    End Sub

    ''' <summary>
    ''' Opens T2 in place over the clicked Lb2 cell. The row slot is stored in Isave and oldI, the
    ''' Lb1 number in Psave and oldP, and the original text in Svkey. Here, unlike the L handlers,
    ''' Reset_Renamed runs before the Kexe check.
    ''' </summary>
    Private Sub Lb2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb2.Click
        Dim Index As Short = Lb2.GetIndex(eventSender)
        On Error Resume Next

        ' 1996/11/05
        If F22.Visible Then Exit Sub '95/09/06
        If SyuF = 1 Or Delf = 1 Or Trim(Lb1(Index).Text) = "" Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        If Kexe Then Exit Sub
        Isave = Index
        Psave = Val(Lb1(Isave).Text)
        '************************************************************
        Click_Renamed = 1 ' '96.02.13
        oldI = Isave
        oldP = Psave ' '95-08-28
        '************************************************************
        Svkey = Trim(Lb2(Index).Text)
        T2(Index).Text = Svkey
        T2(Index).Top = Lb2(Isave).Top
        T2(Index).Left = Lb2(Isave).Left
        T2(Index).Visible = True
        ' All the text is selected, so typing replaces it.
        T2(Index).SelectionStart = 0
        T2(Index).SelectionLength = Len(T2(Index).Text)
        T2(Index).Focus()
    End Sub

    ''' <summary>
    ''' Same as Lb2, but it opens T3 over the Lb3 cell and sets Click_Renamed to 2.
    ''' </summary>
    Private Sub Lb3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb3.Click
        Dim Index As Short = Lb3.GetIndex(eventSender)
        ' 1996/11/05
        If F22.Visible Then Exit Sub '95/09/06
        If SyuF = 1 Or Delf = 1 Or Trim(Lb1(Index).Text) = "" Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        If Kexe Then Exit Sub
        Isave = Index
        Psave = Val(Lb1(Isave).Text)
        '************************************************************
        Click_Renamed = 2 ' '96.02.13
        oldP = Psave
        oldI = Isave ' 95-08-28
        '************************************************************
        Svkey = Trim(Lb3(Index).Text)
        T3(Index).Text = Svkey
        T3(Index).Top = Lb3(Isave).Top
        T3(Index).Left = Lb3(Isave).Left
        T3(Index).Visible = True
        T3(Index).SelectionStart = 0
        T3(Index).SelectionLength = Len(T3(Index).Text)
        T3(Index).Focus()
    End Sub

    ''' <summary>
    ''' This handler has two modes. When F22 is visible, it writes a CheckPin result to the clicked
    ''' row. Otherwise it opens T4 over the cell and sets Click_Renamed to 3.
    ''' </summary>
    Private Sub Lb4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb4.Click
        Dim Index As Short = Lb4.GetIndex(eventSender)
        Dim Dummy As Integer
        Dim i As Short

        ' 1996/11/05
        If SyuF = 1 Or Delf = 1 Or Trim(Lb1(Index).Text) = "" Then Exit Sub
        If F22.Visible = True Then
            If Trim(Lb4(Index).Text) = "" Then Exit Sub
            ' A result of -1 from CheckPin cancels the change, and nothing is written.
            i = CheckPin()
            If i = -1 Then Exit Sub
            Isave = Index
            Psave = Val(Lb1(Isave).Text)
            TNet(Psave).PSWAPG = i
            Dummy = Ptbl(Psave)
            ONet(Dummy).PSWAPG = i
            ' The text in Lb6 depends on Opt12: empty for option 0, a resource string for option
            ' 1, and otherwise Str(i), which has a leading space for values that are not negative.
            If Opt12(0).Checked = True Then
                Lb6(Isave).Text = ""
            ElseIf Opt12(1).Checked = True Then
                Lb6(Isave).Text = ResourcesGetString(5365)
            Else
                Lb6(Isave).Text = Str(i)
            End If
            ' The change is stored in both TNet and ONet, so Hflg is set and the edit path below
            ' is skipped.
            Hflg = 1
            Exit Sub
        End If
        '95/09/06
        ' 1996/11/05
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        If Kexe Then Exit Sub

        Isave = Index
        Psave = Val(Lb1(Isave).Text)
        '************************************************************
        Click_Renamed = 3 ' '96.02.13
        oldP = Psave
        oldI = Isave ' 95-08-28
        '************************************************************

        Svkey = Trim(Lb4(Index).Text)
        T4(Index).Text = Svkey
        T4(Index).Top = Lb4(Isave).Top
        T4(Index).Left = Lb4(Isave).Left
        T4(Index).Visible = True
        T4(Index).Focus()
        T4(Index).SelectionStart = 0
        T4(Index).SelectionLength = Len(T4(Index).Text)
    End Sub

    ''' <summary>
    ''' Lb2, Lb3 and Lb4 must all be filled in. While SyuF is nonzero, a click stamps SVsyu and
    ''' SVsyuNM onto the row at once. Otherwise the click opens F15 to make the choice.
    ''' </summary>
    Private Sub Lb5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb5.Click
        Dim Index As Short = Lb5.GetIndex(eventSender)
        Dim Dummy As Integer

        ' 1996/11/05
        If F22.Visible Then Exit Sub
        If Trim(Lb2(Index).Text) = "" Or Trim(Lb3(Index).Text) = "" Or Trim(Lb4(Index).Text) = "" Then Exit Sub 'ADD/07/16
        If SyuF Then
            Lb5(Index).Text = SVsyuNM
            Psave = Val(Lb1(Index).Text)
            TNet(Psave).STYP = SVsyu
            Dummy = Ptbl(Psave)
            ONet(Dummy).STYP = SVsyu
            Exit Sub
        End If
        If Delf = 1 Or Trim(Lb1(Index).Text) = "" Or Trim(Lb2(Index).Text) = "" Then Exit Sub
        Call Reset_Renamed() ' '98.12.10 tune4.mdb ADD
        If Kexe Then Exit Sub
        Isave = Index
        Psave = Val(Lb1(Isave).Text)
        '************************************************************
        Click_Renamed = 4
        'ADD/97/07/08  UP : 97/08/22
        If Trim(TNet(Psave).Sig) = "" Then Exit Sub
        F15.Visible = True
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        '************************************************************
    End Sub

    ''' <summary>
    ''' MouseButtons.Left (&amp;H100000), Right (&amp;H200000) and Middle (&amp;H400000), divided by
    ''' &amp;H100000, give 1, 2 and 4. LR_Button therefore becomes 0, 1 or 3, and it is set even
    ''' when Lb5_Click then exits early.
    ''' </summary>
    Private Sub Lb5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Lb5.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = Lb5.GetIndex(eventSender)
        LR_Button = Button - 1 ' '97.06.04
        Call Lb5_Click(Lb5(Index), New System.EventArgs())
    End Sub

End Class
