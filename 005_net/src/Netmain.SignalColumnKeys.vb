' Handles keyboard editing of the signal and reference columns of a paged grid, where the T2 and
' T3 text-box arrays sit over the Lb2 and Lb3 label rows. Up and Down move the current row Isave
' within the page, or shift the page start Bufp when at its edge. They then re-sync VS1 and reopen
' editing through the label click handlers. F1, F2 and Space fill an empty box from the previous
' entry's value, stepped down or up; Enter and Leave commit the box's text. A committed value must
' pass CheckSIG or CheckREF, then goes to TNet at Psave, to ONet at Ptbl(Psave) and to the row
' label; Kexe marks a typed edit in progress and blocks KeyDown navigation until a commit clears
' it.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Navigation and auto-fill keys for the signal column. The handler returns at once while Kexe
    ''' is set, so arrows and function keys act only when no typed edit is pending.
    ''' </summary>
    Private Sub T2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles T2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = T2.GetIndex(eventSender)
        Dim st1, st2, hst As String
        Dim K As Integer
        Dim SigKeta As Short
        Dim Moji As String
        st1 = ""
        st2 = ""
        hst = ""
        If Kexe <> 0 Then
            Exit Sub
        End If
        ' With kflg set, a row whose signal and reference boxes are both blank ignores every key
        ' here.
        If kflg <> 0 And Trim(T2(Index).Text) = "" And Trim(T3(Index).Text) = "" Then
            KeyCode = 0
            Exit Sub
        End If
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Up
                ' At the top visible row, Up scrolls the page by one instead: Bufp drops, Adisp
                ' redraws and the scrollbar is reset. At Bufp 1 nothing moves.
                If Isave = 0 Then
                    If Bufp = 1 Then Exit Sub
                    Bufp = Bufp - 1
                    Adisp()
                    ' Scrol is held at 0 while code sets VS1.Value and is restored to 1 afterward.
                    Scrol = 0
                    If Bufp = 1 Then
                        VS1.Value = 1
                    Else
                        ' Maps Bufp onto the scrollbar's usable range. Example: Maximum 100,
                        ' LargeChange 10, Bufend 50, Hcnt 10 and Bufp 21 give 20*91/40 = 45.5,
                        ' which Option Strict Off rounds to 46 on assignment.
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    End If
                    Scrol = 1
                Else
                    Isave = Isave - 1
                End If
                ' Isave already names the new row here. Its box is hidden and pending events are
                ' processed before Lb2_Click reopens the signal cell of that row.
                T2(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.Right
                ' Right moves to the reference cell of the current row.
                Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.Down
                If Isave = Hcnt - 1 Then
                    ' Scrolling stops once Bufp exceeds Bufend - Hcnt; with Bufend 50 and Hcnt 10,
                    ' the page start can reach 41 at most.
                    If Bufp > Bufend - Hcnt Then Exit Sub
                    Bufp = Bufp + 1
                    Scrol = 0
                    VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    Adisp()
                    Scrol = 1
                Else
                    Isave = Isave + 1
                End If
                T2(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.F1, System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Space
                ' Auto-fill needs a previous entry and an empty box; the first entry (Psave 1) has
                ' nothing to copy from.
                If Psave = 1 Or Trim(T2(Index).Text) <> "" Then Exit Sub
                Hflg = 1
                st1 = Trim(TNet(Psave - 1).Sig)
                If st1 = "" Then Exit Sub
                ' The code below treats st2 as the leading text and hst as the trailing digits of
                ' st1, with hst empty when there are none.
                MojiSep(st1, st2, hst)
                ' F2 and Space step the previous value up; F1 steps it down.
                If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.Space Then
                    If hst = "" Then
                        Moji = Microsoft.VisualBasic.Right(st1, 1)
                        ' With no digits, the last letter is stepped: A to Y and a to y go up one,
                        ' so Z and z stop the fill. For example, "CLK" becomes "CLL".
                        If (Asc(Moji) > 64 And Asc(Moji) < 90) Or (Asc(Moji) > 96 And Asc(Moji) < 122) Then
                            Moji = Chr(Asc(Moji) + 1)
                            st1 = Microsoft.VisualBasic.Left(st1, Len(st1) - 1) & Moji
                        Else
                            Exit Sub
                        End If
                    Else
                        ' Tails longer than nine digits are left alone, since ten digits could
                        ' exceed K's Integer range. The width of hst is kept: "D007" gives K 8 and
                        ' "D008", while "D999" gives "D1000".
                        If Len(hst) > 9 Then Exit Sub
                        K = Val(hst) + 1
                        st1 = st2 & Format(K, New String("0", Len(hst)))
                    End If
                    ' A result of 16 or more characters is replaced by an unchanged copy of the
                    ' previous signal.
                    If Len(st1) < 16 Then
                        T2(Index).Text = st1
                    Else
                        T2(Index).Text = TNet(Psave - 1).Sig
                    End If
                Else
                    If hst = "" Then
                        Moji = Microsoft.VisualBasic.Right(st1, 1)
                        ' The downward step accepts B to Z and b to z, so A and a stop the fill.
                        If (Asc(Moji) > 65 And Asc(Moji) < 91) Or (Asc(Moji) > 97 And Asc(Moji) < 123) Then
                            Moji = Chr(Asc(Moji) - 1)
                            st1 = Microsoft.VisualBasic.Left(st1, Len(st1) - 1) & Moji
                            T2(Index).Text = st1
                        Else
                            Exit Sub
                        End If
                    Else
                        If Len(hst) > 9 Then Exit Sub
                        K = Val(hst) - 1
                        ' Counting down to zero or below is refused, so "D001" produces nothing.
                        If K <= 0 Then
                            Exit Sub
                        End If
                        T2(Index).Text = st2 & Format(K, New String("0", Len(hst)))
                    End If
                End If
                st1 = T2(Index).Text
                ' With SigZeroflg on, the digit tail is left-padded with zeros to SigZerolen; with
                ' SigZerolen 4, "D8" becomes "D0008". Longer tails are untouched.
                If Npara.SigZeroflg = 1 Then
                    MojiSep(st1, st2, hst)
                    If hst <> "" And Len(hst) < Npara.SigZerolen Then
                        SigKeta = Npara.SigZerolen - Len(hst)
                        st1 = st2 & New String("0", SigKeta) & hst
                    End If
                End If
                T2(Index).Text = st1
                ' When CheckSIG returns True, nothing is stored and the box keeps its text.
                If CheckSIG(Index) Then Exit Sub
                Kexe = 0
                ' The value is stored twice: in TNet at the edit position and in ONet at the index
                ' Ptbl maps it to. Dcount is called on that index before ONet changes.
                TNet(Psave).Sig = Trim(T2(Index).Text)
                Dim tmp As Integer = Ptbl(Psave)
                Dcount(tmp)
                ONet(tmp).Sig = Trim(T2(Index).Text)
                Lb2(Isave).Text = Trim(T2(Index).Text)
                T2(Index).Visible = False
                Oterset()
                System.Windows.Forms.Application.DoEvents()
                Kexe = 0
                ' With Key set, a commit moves down one row and stays on the signal column,
                ' scrolling when on the last visible row. If the new row's Lb1 is blank, Isave
                ' steps back. Without Key, editing moves across to the reference cell.
                If Key Then
                    If Isave = Hcnt - 1 Then
                        Bufp = Bufp + 1
                        Scrol = 0
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                        Adisp()
                        Scrol = 1
                    Else
                        Isave = Isave + 1
                    End If
                    If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1
                    Lb2_Click(Lb2.Item(Isave), New System.EventArgs())

                    T2(Isave).Focus()
                Else
                    Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
                End If
            ' F5 clears the row's signal when the box holds text, then steps up a row and opens
            ' the Lb4 cell there. At the top of the first page, Isave stays 0 and no cell is
            ' opened.
            Case System.Windows.Forms.Keys.F5
                st1 = Trim(T2(Index).Text)
                If st1 <> "" Then
                    TNet(Psave).Sig = ""
                    Dim tmp As Integer = Ptbl(Psave)
                    ONet(tmp).Sig = ""
                    Lb2(Isave).Text = ""
                    T2(Index).Visible = False
                    Hflg = 1
                End If
                Isave = Isave - 1
                If Isave = -1 Then
                    Isave = 0
                    If Bufp = 1 Then Exit Sub
                    Bufp = Bufp - 1
                    Adisp()
                    Scrol = 0
                    If Bufp = 1 Then
                        VS1.Value = 1
                    Else
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    End If
                    Scrol = 1
                End If
                Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
        End Select
    End Sub

    ''' <summary>
    ''' Character handler for the signal box. Esc restores Svkey and Enter commits. Backspace, code
    ''' 16 and characters 33 to 255 pass through while marking a typed edit; every other code, Space
    ''' included, is swallowed.
    ''' </summary>
    Private Sub T2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles T2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(eventArgs.KeyChar)
        Dim Index As Short = T2.GetIndex(eventSender)
        Dim a As Short
        Dim K As Integer
        Dim st1, st2, hst As String
        Dim SigKeta As Short
        st1 = ""
        st2 = ""
        hst = ""
        On Error GoTo Err1
        ' Space still marks an edit in progress, even though the character itself is dropped
        ' below.
        If KeyAscii = 32 Then
            Kexe = 1
        End If
        ' Hflg is set for any key, which makes the error path offer DiskSave.
        Hflg = 1
        Select Case KeyAscii
            Case 27
                T2(Index).Text = Svkey
            Case 8, 13, 16, 33 To 255
                Kexe = 1
                If KeyAscii = 13 Then
                    ' Zeroing KeyAscii keeps the Enter character out of the box.
                    KeyAscii = 0
                    ' The first entry has no previous value, so typed text is only padded, and
                    ' only when the prefix plus the padded digits fit within Sig_Len(0).
                    If Psave = 1 Then
                        st1 = Trim(T2(Index).Text)
                        If st1 = "" Then GoTo L9
                        MojiSep(st1, st2, hst)
                        If Npara.SigZeroflg = 1 Then
                            MojiSep(st1, st2, hst)
                            If hst <> "" And Len(hst) < Npara.SigZerolen Then
                                If Len(st2) + Npara.SigZerolen <= Sig_Len(0) Then
                                    SigKeta = Npara.SigZerolen - Len(hst)
                                    st1 = st2 & New String("0", SigKeta) & hst
                                End If
                            End If
                        End If
                        T2(Index).Text = st1
                    Else
                        ' A blank box is filled from the previous signal according to I_Mode(0): 0
                        ' copies it, 1 counts up, and any other value counts down.
                        If Trim(T2(Index).Text) = "" Then
                            If Npara.I_Mode(0) = 0 Then
                                T2(Index).Text = TNet(Psave - 1).Sig
                            Else
                                st1 = Trim(TNet(Psave - 1).Sig)
                                MojiSep(st1, st2, hst)
                                SigKeta = Len(hst)
                                If Npara.I_Mode(0) = 1 Then
                                    ' Here the count goes through an Integer. No digit-count
                                    ' guard applies on this path.
                                    K = Val(hst) + 1
                                    st1 = st2 & Format(K, New String("0", SigKeta))
                                    If Len(st1) < 16 Then
                                        T2(Index).Text = st1
                                    Else
                                        T2(Index).Text = TNet(Psave - 1).Sig
                                    End If
                                Else
                                    ' Counting down to zero or below falls back to copying the
                                    ' previous value unchanged.
                                    K = Val(hst) - 1
                                    If K <= 0 Then
                                        T2(Index).Text = TNet(Psave - 1).Sig
                                    Else
                                        T2(Index).Text = st2 & Format(K, New String("0", SigKeta))
                                    End If
                                End If
                                st1 = T2(Index).Text
                                If Npara.SigZeroflg = 1 Then
                                    MojiSep(st1, st2, hst)
                                    If hst <> "" And Len(hst) < Npara.SigZerolen Then
                                        SigKeta = Npara.SigZerolen - Len(hst)
                                        st1 = st2 & New String("0", SigKeta) & hst
                                    End If
                                End If
                                T2(Index).Text = st1
                            End If
                        Else
                            st1 = Trim(T2(Index).Text)
                            MojiSep(st1, st2, hst)
                            ' Digits typed without a prefix borrow the previous signal's prefix
                            ' when Moji_Mode(0) is 1. Typed "12" after "D007" becomes "D12", then
                            ' "D012" if SigZerolen is 3.
                            If st2 = "" And Npara.Moji_Mode(0) = 1 Then
                                st1 = Trim(TNet(Psave - 1).Sig)
                                MojiSep(st1, st2, hst)
                                st1 = st2 & Trim(T2(Index).Text)
                            End If
                            If Npara.SigZeroflg = 1 Then
                                MojiSep(st1, st2, hst)
                                If hst <> "" And Len(hst) < Npara.SigZerolen Then
                                    SigKeta = Npara.SigZerolen - Len(hst)
                                    st1 = st2 & New String("0", SigKeta) & hst
                                End If
                            End If
                            T2(Index).Text = st1
                        End If
                    End If
L9:
                    If CheckSIG(Index) Then GoTo L11
                    Kexe = 0
                    ' A position mapped past Bufend discards the text and stores nothing.
                    If Ptbl(Psave) > Bufend Then
                        T2(Index).Text = ""
                        GoTo L11
                    End If
                    TNet(Psave).Sig = Trim(T2(Index).Text)
                    K = Ptbl(Psave)
                    Dcount(K)
                    ONet(K).Sig = Trim(T2(Index).Text)
                    Lb2(Isave).Text = Trim(T2(Index).Text)
                    T2(Index).Visible = False
                    ' The label's tooltip repeats the stored value.
                    ToolTip1.SetToolTip(Lb2.Item(Isave), Trim(T2(Index).Text))
                    Oterset()
                    If Key Then
                        If Isave = Hcnt - 1 Then
                            Bufp = Bufp + 1
                            Scrol = 0
                            VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                            Adisp()
                            Scrol = 1
                        Else
                            Isave = Isave + 1
                        End If
                        If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1
                        Lb2_Click(Lb2.Item(Isave), New System.EventArgs())

                    Else
                        Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
                    End If
                    GoTo L11
                Else
                    ' Any other accepted character keeps the edit pending and clears Sortf.
                    Kexe = 1
                    Sortf = 0
                End If
                Keyin = 1
            Case Else
                KeyAscii = 0
        End Select
        GoTo L11
' The error path reports the error number and text, offers DiskSave when Hflg is set, then falls
' through to L11.
Err1:
        MsgBox(Common.UpgradeUtility.ResourcesGetString(3125) & Err.Number & ": " & ErrorToString(), , Common.UpgradeUtility.ResourcesGetString(1562))
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then DiskSave()
        End If
L11:
        ' Writes the possibly zeroed code back; a zero code is marked handled so the box ignores
        ' it.
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = 1
        End If
    End Sub
	
    ''' <summary>
    ''' Commits a pending typed edit when focus leaves the box; with Kexe 0, the box is just hidden.
    ''' </summary>
    Private Sub T2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T2.Leave
        Dim Index As Short = T2.GetIndex(eventSender)
        On Error GoTo Err1

        If Kexe = 0 Then
            T2(Index).Visible = False
            Exit Sub
        End If
        ' Navigation may have moved Psave and Isave, so the row being edited is restored from oldP
        ' and oldI before committing.
        Psave = oldP
        Isave = oldI

        If Ptbl(Psave) > Bufend Then
            T2(Index).Text = ""
            T2(Isave).Visible = False
            Kexe = 0
            Exit Sub
        End If

        ' Text that fails CheckSIG keeps the box visible and returns focus to it.
        If CheckSIG(Isave) Then
            T2(Isave).Visible = True
            T2(Isave).Focus()
            Exit Sub
        End If
        TNet(Psave).Sig = Trim(T2(Isave).Text)
        Dim tmp As Integer = Ptbl(Psave)
        Dcount(tmp)
        ONet(tmp).Sig = Trim(T2(Isave).Text)
        Lb2(Isave).Text = Trim(T2(Isave).Text)
        T2(Isave).Visible = False
        Kexe = 0
        Oterset()
        Exit Sub
Err1:
        MsgBox(Common.UpgradeUtility.ResourcesGetString(3124) & Err.Number & ": " & ErrorToString(), , Common.UpgradeUtility.ResourcesGetString(1562))
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then DiskSave()
        End If
    End Sub
	
    ''' <summary>
    ''' The same navigation and auto-fill for the reference column. Here Left returns to the signal
    ''' cell and Right moves to the Lb4 cell.
    ''' </summary>
    Private Sub T3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles T3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = T3.GetIndex(eventSender)
        Dim a As Short
        Dim st1, st2, hst As String
        Dim SigKeta As Short
        Dim Moji As String
        st1 = ""
        st2 = ""
        hst = ""
        If Kexe <> 0 Then
            Exit Sub
        End If
        If kflg <> 0 And Trim(T2(Index).Text) = "" And Trim(T3(Index).Text) = "" Then
            KeyCode = 0
            Exit Sub
        End If
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Left
                Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.Up
                If Isave = 0 Then
                    If Bufp = 1 Then Exit Sub
                    Bufp = Bufp - 1
                    Adisp()
                    Scrol = 0
                    If Bufp = 1 Then
                        VS1.Value = 1
                    Else
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    End If
                    Scrol = 1
                Else
                    Isave = Isave - 1
                End If
                T3(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.Right
                Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.Down
                If Isave = Hcnt - 1 Then
                    If Bufp > (Bufend - Hcnt) Then Exit Sub
                    Bufp = Bufp + 1
                    Scrol = 0
                    VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                    Adisp()
                    Scrol = 1
                Else
                    Isave = Isave + 1
                End If
                T3(Isave).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
            Case System.Windows.Forms.Keys.F1, System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Space
                If Psave = 1 Or Trim(T3(Index).Text) <> "" Then Exit Sub
                Hflg = 1
                st1 = Trim(TNet(Psave - 1).Ref)
                If st1 = "" Then Exit Sub
                MojiSep(st1, st2, hst)
                ' Only the last four digits are stepped; the rest join the prefix. "R123456"
                ' splits into "R12" and "3456", which keeps the count within the Short a.
                SigKeta = Len(hst)
                If SigKeta > 4 Then
                    st2 = st2 & Microsoft.VisualBasic.Left(hst, SigKeta - 4)
                    hst = Microsoft.VisualBasic.Right(hst, 4)
                End If
                If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.Space Then
                    If hst = "" Then
                        Moji = Microsoft.VisualBasic.Right(st1, 1)
                        If (Asc(Moji) > 64 And Asc(Moji) < 90) Or (Asc(Moji) > 96 And Asc(Moji) < 122) Then
                            Moji = Chr(Asc(Moji) + 1)
                            st1 = Microsoft.VisualBasic.Left(st1, Len(st1) - 1) & Moji
                        Else
                            Exit Sub
                        End If
                    Else
                        a = Val(hst) + 1
                        st1 = st2 & Format(a, New String("0", Len(hst)))
                    End If
                    If Len(st1) < 16 Then
                        T3(Index).Text = st1
                    Else
                        T3(Index).Text = TNet(Psave - 1).Ref
                    End If
                Else
                    If hst = "" Then
                        Moji = Microsoft.VisualBasic.Right(st1, 1)
                        If (Asc(Moji) > 65 And Asc(Moji) < 91) Or (Asc(Moji) > 97 And Asc(Moji) < 123) Then
                            Moji = Chr(Asc(Moji) - 1)
                            st1 = Microsoft.VisualBasic.Left(st1, Len(st1) - 1) & Moji
                            T3(Index).Text = st1
                        Else
                            Exit Sub
                        End If
                    Else
                        a = Val(hst) - 1
                        If a <= 0 Then
                            Exit Sub
                        End If
                        ' A zero-led tail keeps its width; otherwise the number is written
                        ' plainly. "R010" gives "R009", but "R10" gives "R9".
                        If Microsoft.VisualBasic.Left(hst, 1) = "0" Then
                            T3(Index).Text = st2 & Format(a, New String("0", Len(hst)))
                        Else
                            T3(Index).Text = st2 & Trim(Str(a))
                        End If
                    End If
                End If
                st1 = T3(Index).Text
                ' Reference padding uses RefZeroflg and RefZerolen in the same way as the signal
                ' padding.
                If Npara.RefZeroflg = 1 Then
                    MojiSep(st1, st2, hst)
                    If hst <> "" And Len(hst) < Npara.RefZerolen Then
                        SigKeta = Npara.RefZerolen - Len(hst)
                        st1 = st2 & New String("0", SigKeta) & hst
                    End If
                End If
                T3(Index).Text = st1
                If CheckREF(Index) Then Exit Sub
                Kexe = 0
                ' Unlike the signal path, no Oterset call follows this commit.
                TNet(Psave).Ref = Trim(T3(Index).Text)
                Dim tmp As Integer = Ptbl(Psave)
                Dcount(tmp)
                ONet(tmp).Ref = Trim(T3(Index).Text)
                Lb3(Isave).Text = Trim(T3(Index).Text)
                T3(Index).Visible = False
                System.Windows.Forms.Application.DoEvents()
                Kexe = 0
                ' With Key set, a commit moves down one row and stays on the reference column.
                ' Without Key, it moves to the Lb4 cell of the same row.
                If Key Then
                    If Isave = Hcnt - 1 Then
                        Bufp = Bufp + 1
                        Scrol = 0
                        VS1.Value = ((Bufp - 1) * (VS1.Maximum - VS1.LargeChange + 1)) / (Bufend - Hcnt)
                        Adisp()
                        Scrol = 1
                    Else
                        Isave = Isave + 1
                    End If
                    If Trim(Lb1(Isave).Text) = "" Then Isave = Isave - 1
                    Lb3_Click(Lb3.Item(Isave), New System.EventArgs())
                Else
                    Lb4_Click(Lb4.Item(Isave), New System.EventArgs())
                End If
            ' F5 clears the row's reference when the box holds text, then returns to the signal
            ' cell of the same row.
            Case System.Windows.Forms.Keys.F5
                st1 = Trim(T3(Index).Text)
                If st1 <> "" Then
                    TNet(Psave).Ref = ""
                    Dim tmp As Integer = Ptbl(Psave)
                    ONet(tmp).Ref = ""
                    Lb3(Isave).Text = ""
                    T3(Index).Visible = False
                    Hflg = 1
                End If
                Lb2_Click(Lb2.Item(Isave), New System.EventArgs())
        End Select
    End Sub
End Class
