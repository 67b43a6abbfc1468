' Filters the net list into the on-screen buffer, either by a signal-name pattern or by a type
' string, and checks the signal, reference and terminal text typed into a grid row. SIGset and
' SYUset scan ONet(1..Dcnt) and apply the kflg state filter. They copy matching nets into TNet,
' record each match's ONet index in Ptbl, reset the scroll state and redraw through Adisp.
' CheckSIG, CheckREF and CheckTAN each clean a row's text box, enforce a Sig_Len limit and reject
' inner spaces. CheckREF and CheckTAN can also hand an unknown part or terminal to Cmd15_Click.
' Dcount raises the net count and grows ONet, TNet and Ptbl together in steps of Msize.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common
Imports Common.DrawFAST
Imports Common.DrawPatten
Imports Common.TnetDll
Imports Common.CmnBoad3_Definition
Imports Common.DrawFAST.DcLibImport
Imports DataSetLibrary.CommonConst
Imports Common.SubPartsFont_Module
Imports Common.LineState_MOUDLE
Imports Common.MAIN_DEFINE
Imports Common.HUSEI
Imports DataSetLibrary.FilePackage
Imports Common.User_Info_Module
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the pattern is only wildcards or nothing matched, leaving the display
    ''' untouched; a successful filter falls through with the default False.
    ''' </summary>
    Private Function SIGset(ByRef s As String) As Boolean
        Dim s0 As String
        Dim ts As String
        Dim ts0 As String
        Dim l As Short
        Dim lx As Integer
        Dim M As Integer
        Dim rev As Byte
        Dim p As String
        Dim tline As String
        Dim DP As String = ""

        tline = ""

        On Error GoTo PGT_ERR0903
        s0 = Trim(s)
        If s0 = "*" Or s0 = "%" Or s0 = "**" Or s0 = "*%" Then
            SIGset = True
            Exit Function
        End If

        p = s0
        ' A trailing "*" asks for a prefix match, or a substring match when the pattern also
        ' starts with "*". A trailing "%" compares only the DP part that MojiSep splits off. With
        ' no trailing marker the match is exact, and a leading "*" is stripped but ignored. For
        ' example "AB*" matches "AB12", "*AB*" also matches "X_AB", and "*AB" matches only "AB".
        ts0 = VB.Right(s0, 1)
        If ts0 <> "*" And ts0 <> "%" Then
            ts0 = ""
        End If
        If ts0 <> "" Then
            s0 = VB.Left(s0, Len(s0) - 1)
        End If

        If VB.Left(s0, 1) = "*" Then
            s0 = VB.Right(s0, Len(s0) - 1)
            rev = 1
        Else
            rev = 0
        End If

        lx = 0
        For M = 1 To Dcnt
            ts = Trim(ONet(M).Sig)
            ' With "%", the comparison below falls to the exact ts = s0 test, applied to DP
            ' instead of the whole signal.
            If ts0 = "%" Then
                MojiSep(ts, DP, tline)
                ts = DP
            End If

            If ts0 = "*" Then
                l = InStr(ts, s0)
                If l >= 1 Then
                    If rev <> 0 Or InStr(ts, s0) = 1 Then GoTo Setp1
                End If
            ElseIf ts = s0 Then
                GoTo Setp1
            End If
            Continue For

Setp1:
            ' kflg narrows matches by state. Mode 1 keeps nets with nonzero SFLG and flg 1. Mode 2
            ' keeps SFLG not 1 and flg 1. Modes 3, 4 and 5 keep flg 1, 0 and 2 respectively.
            If kflg <> 0 Then
                Select Case kflg
                    Case 1
                        If ONet(M).SFLG = 0 Or ONet(M).flg = 0 Or ONet(M).flg = 2 Then Continue For
                    Case 2
                        If ONet(M).SFLG = 1 Or ONet(M).flg = 0 Or ONet(M).flg = 2 Then Continue For
                    Case 3
                        If ONet(M).flg <> 1 Then Continue For
                    Case 4
                        If ONet(M).flg <> 0 Then Continue For
                    Case 5
                        If ONet(M).flg <> 2 Then Continue For
                End Select
            End If

            ' TNet is packed from row 1. Ptbl maps each display row back to its ONet index, so
            ' edits reach the right source entry.
            lx = lx + 1
            TNet(lx) = ONet(M)
            Ptbl(lx) = M

        Next M

        If lx = 0 Then SIGset = True : Exit Function

        ' Guarantees Msize spare ONet slots past Dcnt, because the rows after the matches are
        ' pointed at those unused slots.
        If (Dcnt + Msize) >= Bufend Then
            Bufend = Bufend + Msize
            ReDim Preserve ONet(Bufend)
            Call Tclear(Dcnt + 1, Bufend)
            ReDim Preserve TNet(Bufend)
            ReDim Preserve Ptbl(Bufend)
        End If
        ' Rows after the matches are blank and mapped to fresh ONet slots. With Dcnt=100 and lx=3,
        ' row 4 maps to ONet(101), row 5 to ONet(102), and so on, so typing there adds a new net.
        M = Dcnt + 1
        For l = lx + 1 To Bufend
            TNet(l) = InitNet
            Ptbl(l) = M
            M = M + 1
        Next l

        ' ken keeps the pattern with its wildcards. L2 is set to red (OLE &HFF) to mark the signal
        ' column as the active filter, while the other headers go grey.
        ken = p
        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)

        ' Tend counts the matches plus the Msize blank rows. Scrol is held at 0 while the
        ' scrollbar is reset and Adisp redraws from row 1.
        Tend = lx + Msize
        Disp = 1
        Bufp = 1
        Scrol = 0
        VS1.Value = 1
        Adisp()
        Scrol = 1

        VS1.SmallChange = 1
        lx = VS1.SmallChange * 5
        VS1.Maximum = Bufend
        VS1.Visible = True

        Exit Function

' Reports the error and offers DiskSave when Hflg is set. It then deletes netinter.txt from
' PUT_DIR and ends the program.
PGT_ERR0903:
        MsgBox("SIGset " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        If Hflg <> 0 Then
            M = MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359))
            If M = MsgBoxResult.Yes Then Call DiskSave()
        End If
        FileDelete(PUT_DIR & "netinter.txt")
        End
    End Function

    ''' <summary>
    ''' Reinterprets the three Singles B(3..5) as 12 raw bytes of text. It writes them through a
    ''' temporary file as a SingleDef and reads the file back as a ByteDef.
    ''' </summary>
    Private Function SingletoS(ByRef B() As Single) As String
        Dim D As ByteDef
        Dim I As Short
        Dim SS As String
        Dim S As New SingleDef
        S.Initialize()
        D = New ByteDef
        D.Initialize()
        On Error GoTo pgm_err

        For I = 0 To 2
            S.s(I) = B(I + 3)
        Next I
        SS = "Work_zzz.Del"
        FileDelete(SS)
        BinaryPut(SS, S)
        BinaryGet(SS, D)
        FileDelete(SS)
        SS = ""
        ' Three 4-byte Singles give at most 12 characters, and the first zero byte ends the
        ' string.
        For I = 0 To 11
            If D.B(I) = 0 Then Exit For
            SS = SS & Chr(D.B(I))
        Next I
        SingletoS = SS
        Exit Function

pgm_err:
        ' Error 53 (file not found) is expected from deleting a temporary file that does not exist
        ' yet, so it is skipped silently.
        If Err.Number = 53 Then
            Resume Next
        End If

        MsgBox("SingletoS " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when the reference in row p is rejected and False when it is accepted. An empty
    ''' entry is always accepted.
    ''' </summary>
    Private Function CheckREF(ByRef p As Short) As Boolean
        Dim s As String
        Dim M As Integer
        Dim I15 As Short

        s = Trim(T3(p).Text)
        s = ERASE_CTRL_CODE(s)
        T3(p).Text = s
        If s = "" Then GoTo SetOK
        I15 = Len(s)
        If I15 > Sig_Len(1) Then
            MsgBox(ResourcesGetString(10223) & "　　" & ResourcesGetString(10225) & Str(Sig_Len(1)), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If
        ' The text is already trimmed, so a space can never sit at position 1. Any space found
        ' here is an inner space.
        If InStr(1, s, " ") > 1 Then
            MsgBox(ResourcesGetString(11407), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If

        ' When Pcheck is set, the reference must equal some Play(M).Ref. Otherwise the user may
        ' send it to Cmd15_Click through Lb3(Isave), with Kexe set to 0 during the call and to 2
        ' afterwards. The row still counts as rejected.
        If Pcheck <> 0 Then
            Dim Rj As String = ""
            For M = 0 To Parts - 1
                Rj = Rj & Trim(Play(M).Ref) & ":"
                If s = Trim(Play(M).Ref) Then GoTo SetOK
            Next M
            If MsgBox(ResourcesGetString(6292) & vbLf & ResourcesGetString(10143), vbYesNo, ResourcesGetString(1562)) <> vbYes Then GoTo SetErr
            Kexe = 0
            Lb3(Isave).Text = s
            Call Cmd15_Click(Cmd15, New System.EventArgs())
            Kexe = 2
            GoTo SetErr
        End If

SetOK:
        CheckREF = False
        Exit Function

SetErr:
        CheckREF = True
    End Function

    ''' <summary>
    ''' Returns True to reject the signal name in row p. It limits the length to Sig_Len(0) and
    ''' rejects inner spaces, and an empty name is accepted.
    ''' </summary>
    Private Function CheckSIG(ByRef p As Short) As Boolean
        Dim s As String
        Dim ss As String = ""
        Dim ss2 As String = ""

        s = Trim(T2(p).Text())
        s = ERASE_CTRL_CODE(s)
        T2(p).Text = s

        If s = "" Then GoTo SetOK
        Call MojiSep(s, ss, ss2)
        If s = "" Then GoTo SetOK

        If Len(s) > Sig_Len(0) Then
            MsgBox(ResourcesGetString(10222) & "　　" & ResourcesGetString(10225) & Str(Sig_Len(0)), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If
        If InStr(1, s, " ") > 1 Then
            MsgBox(ResourcesGetString(3107), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If

SetOK:
        CheckSIG = False
        Exit Function

SetErr:
        CheckSIG = True
    End Function

    ''' <summary>
    ''' Returns True to reject the terminal in row p. It checks length against Sig_Len(2), inner
    ''' spaces and the length of MojiSep's second part. When Pcheck is set, it also requires the
    ''' terminal to exist on the part named in Lb3(p).
    ''' </summary>
    Private Function CheckTAN(ByRef p As Short) As Boolean
        Dim tanNo As String
        Dim M As Integer
        Dim L1 As Integer
        Dim L2 As Integer

        Dim ss As String
        Dim s1 As String
        Dim t As Integer
        Dim Pt As Integer

        ss = ""
        s1 = ""
        On Error GoTo PGT_ERR0912
        tanNo = Trim(T4(p).Text())

        tanNo = ERASE_CTRL_CODE(tanNo)

        T4(p).Text = tanNo

        If tanNo = "" Then GoTo SetOK

        If Len(tanNo) > Sig_Len(2) Then
            MsgBox(ResourcesGetString(10224) & "　　" & ResourcesGetString(10225) & Str(Sig_Len(2)), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If
        If InStr(1, tanNo, " ") > 1 Then
            MsgBox(ResourcesGetString(5424), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If

        ' The second part MojiSep returns must be shorter than 5 characters.
        Call MojiSep(tanNo, ss, s1)
        If Len(s1) >= 5 Then
            MsgBox(ResourcesGetString(5425), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            GoTo SetErr
        End If

        If Pcheck <> 0 Then
            s1 = Trim(Lb3(p).Text)
            ' An empty reference skips the part lookup and accepts the terminal. An unknown
            ' reference goes to the Cmd15 prompt.
            If s1 = "" Then GoTo SetOK
            For M = 0 To Parts - 1
                If Trim(Play(M).Ref) = s1 Then GoTo SetOK1
            Next M
            GoTo TAN_SUB

SetOK1:
            ' t is the terminal's numeric value, used by TanSearch. Any non-digit forces 99999, so
            ' "12" gives 12, while "1A" gives 99999 even though Val would return 1.
            t = Val(tanNo)
            If Trim(tanNo) Like "*[!0-9]*" Then t = 99999

            Pt = Play(M).Pix
            ' The part's flg selects which BF_IX range of BTF_DT records to search, side 0 or side
            ' 1. A start of -1 or an empty range means there is nothing to search.
            If Play(M).flg = 0 Then
                L1 = BF_IX(Pt).SP(0)
                L2 = BF_IX(Pt).EP(0)
            Else
                L1 = BF_IX(Pt).SP(1)
                L2 = BF_IX(Pt).EP(1)
            End If
            If L1 = -1 Or L1 = L2 Then GoTo TAN_SUB
            ' TanSearch returns False when it finds the terminal. It also reuses M as its loop
            ' counter, which M's later use does not need.
            If TanSearch(M, L1, L2, t, tanNo) Then GoTo TAN_SUB

        End If
        GoTo SetOK

TAN_SUB:
        ' Mirrors CheckREF. On Yes the terminal is put in Lb4(Isave) and Cmd15_Click runs with
        ' Kexe 0, then Kexe becomes 3, and the row is still rejected.
        If MsgBox(ResourcesGetString(5421) & vbLf & ResourcesGetString(10143), vbYesNo, ResourcesGetString(1562)) <> vbYes Then GoTo SetErr
        Kexe = 0
        Lb4(Isave).Text = tanNo
        Call Cmd15_Click(Cmd15, New System.EventArgs())
        Kexe = 3
        GoTo SetErr

SetOK:
        CheckTAN = False
        Exit Function

SetErr:
        CheckTAN = True
        Exit Function

' Any runtime error reports the message and rejects the entry rather than ending the program.
PGT_ERR0912:
        MsgBox("CheckTAN : " & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        CheckTAN = True
        Exit Function
    End Function

    ''' <summary>
    ''' Only raises the count, so a p below Dcnt is ignored. Tend and the L0 label follow the new
    ''' count.
    ''' </summary>
    Private Sub Dcount(ByRef p As Integer)
        Dim M As Integer
        On Error GoTo PGT_ERR0904
        If p < Dcnt Then Exit Sub
        Dcnt = p
        Tend = Dcnt
        L0.Text = Str(Dcnt)

        ' Grows all three arrays by Msize once the count reaches Bufend. With Dcnt=200, Bufend=200
        ' and Msize=50, slots 201..250 are cleared by Tclear, copied into TNet and mapped to
        ' themselves in Ptbl.
        If Dcnt >= Bufend Then
            Bufend = Bufend + Msize
            ReDim Preserve ONet(Bufend)
            Call Tclear(Dcnt + 1, Bufend)
            ReDim Preserve TNet(Bufend)
            ReDim Preserve Ptbl(Bufend)

            For M = Dcnt + 1 To Bufend
                TNet(M) = ONet(M)
                Ptbl(M) = M
            Next M
            ' Scrol is cleared while VS1.Maximum is widened to the new Bufend.
            Scrol = 0
            VS1.Maximum = Bufend
            Scrol = 1
        End If

        Exit Sub
PGT_ERR0904:

        MsgBox("Dcount " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        If Hflg <> 0 Then
            M = MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359))
            If M = MsgBoxResult.Yes Then Call DiskSave()
        End If
        FileDelete(PUT_DIR & "netinter.txt")
        End
    End Sub

    ''' <summary>
    ''' Hides the edit boxes for row oldI and the other input controls. F3 stays visible only when
    ''' wx(13) equals 2.
    ''' </summary>
    Private Sub Reset_Renamed()

        If wx(13) <> 2# Then
            F3.Visible = False
        End If
        T1.Visible = False
        T2(oldI).Visible = False
        T3(oldI).Visible = False
        T4(oldI).Visible = False
        T6.Visible = False
        T8.Visible = False
    End Sub

    ''' <summary>
    ''' Maps the type text to an STYP code. Five resource strings map straight to 1, 2, 0, 10 and
    ''' 40.
    ''' </summary>
    Private Function SYUset(ByRef syu As String) As Boolean
        Dim J As Short
        Dim M As Integer
        Dim lx As Integer
        Dim styp As Byte
        Dim w0 As String
        On Error GoTo PGT_ERR0902

        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True

        w0 = Trim(syu)
        Select Case w0
            Case ResourcesGetString(5702) : styp = 1
            Case ResourcesGetString(5701) : styp = 2
            Case ResourcesGetString(2854) : styp = 0
            Case ResourcesGetString(2979) : styp = 10
            Case ResourcesGetString(3272) : styp = 40
            Case Else

                ' Other texts have their first three characters replaced by the resource 3345
                ' text. If the result starts with the 4-character resource 3434 text, the number
                ' after four characters plus 10 is the code; otherwise the number after six
                ' characters plus 40 is used. A trailing 3 thus gives 13 or 43.
                w0 = ResourcesGetString(3345) & VB.Right(w0, Len(w0) - 3)
                J = Len(w0)
                If VB.Left(w0, 4) = ResourcesGetString(3434) Then
                    styp = CByte(Val(VB.Right(w0, J - 4)) + 10)
                Else
                    styp = CByte(Val(VB.Right(w0, J - 6)) + 40)
                End If

        End Select

        ' Uses the same kflg filter as SIGset. No blank rows are appended, so Tend equals the
        ' match count.
        lx = 0
        For M = 1 To Dcnt
            If styp = ONet(M).STYP Then
                If kflg <> 0 Then
                    Select Case kflg
                        Case 1
                            If ONet(M).SFLG = 0 Or ONet(M).flg = 0 Or ONet(M).flg = 2 Then Continue For
                        Case 2
                            If ONet(M).SFLG = 1 Or ONet(M).flg = 0 Or ONet(M).flg = 2 Then Continue For
                        Case 3
                            If ONet(M).flg <> 1 Then Continue For
                        Case 4
                            If ONet(M).flg <> 0 Then Continue For
                        Case 5
                            If ONet(M).flg <> 2 Then Continue For
                    End Select
                End If
                lx = lx + 1
                TNet(lx) = ONet(M)
                Ptbl(lx) = M
            End If
        Next M

        If lx = 0 Then SYUset = True : Exit Function

        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' L5 is highlighted as the active filter, and Hsyu keeps the chosen type text.
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)

        Tend = lx
        Hsyu = syu
        Disp = 4
        Bufp = 1
        Scrol = 0
        VS1.Value = 1
        Adisp()
        Scrol = 1

        ' The scrollbar appears only when the matches exceed Hcnt visible rows.
        If lx <= Hcnt Then
            VS1.Visible = False
        Else
            VS1.Visible = True
        End If

        Exit Function

PGT_ERR0902:
        MsgBox("SYUset " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        If Hflg <> 0 Then
            M = MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359))
            If M = MsgBoxResult.Yes Then Call DiskSave()
        End If
        FileDelete(PUT_DIR & "netinter.txt")
        ' Unlike the other handlers, this one returns instead of ending the program.
        SYUset = True
        Exit Function

    End Function

    ''' <summary>
    ''' Scans BTF_DT(LS..LE-1) and returns False as soon as a record carries terminal Tan, True if
    ''' none does. L is the caller's variable and holds the last index visited.
    ''' </summary>
    Private Function TanSearch(ByRef L As Integer, ByVal LS As Integer, ByVal LE As Integer, ByVal T As Integer, ByVal Tan As String) As Boolean
        On Error GoTo PGT_ERR0911

        For L = LS To LE - 1
            Select Case True
                Case BTF_DT(L).flg <> 0
                    ' An IID 9 record jumps the scan. L becomes R(0)-1, and Next moves it to R(0),
                    ' so R(0)=120 resumes at 120.
                    If BTF_DT(L).IID = 9 Then
                        L = BTF_DT(L).R(0) - 1
                    ElseIf BTF_DT(L).typ = 2 OrElse BTF_DT(L).typ = 13 Then
                        Select Case True
                            ' Type 2 records count only on layer PTRN_LAY(0) or PTRN_LAY(1). Type
                            ' 13 records count on any layer.
                            Case BTF_DT(L).typ = 2 AndAlso (BTF_DT(L).L <> PTRN_LAY(0) AndAlso BTF_DT(L).L <> PTRN_LAY(1))
                                GoTo CONTINUE1
                            Case BTF_DT(L).typ = 13
                        End Select
                        GETFIELD_TFDT(BTF_DT(L), DataF)
                        If BTF_DT(L).R(7) < 0 Then GoTo CONTINUE1
                        ' When DataF.Cno(0) is 0, the terminal is compared numerically with R(7).
                        ' A Tan starting with "0" or "+" is never matched numerically, so "07"
                        ' does not equal 7. Otherwise the text is compared exactly with
                        ' Cno_GetString.
                        If DataF.Cno(0) = 0 Then
                            If Tan.StartsWith("0") Or Tan.StartsWith("+") Then GoTo CONTINUE1
                            If T = BTF_DT(L).R(7) Then
                                Return False
                            End If
                        Else
                            If String.Compare(Tan, DataF.Cno_GetString()) = 0 Then
                                Return False
                            End If
                        End If
                    End If
            End Select
CONTINUE1:
        Next L
        Return True
PGT_ERR0911:
        ' Reports the error and resumes at the next statement, so the scan carries on.
        MsgBox("TanSearch ,Err= " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Resume Next
    End Function

End Class
