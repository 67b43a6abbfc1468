' Builds, orders and shows the part table on this form. SetTbl copies the Play rows that pass the
' flg filter Dipf and the type filter OutPart into Dplay, sizes the VS1 scroll bar, then calls
' Psort, which orders Dplay by the key Srtf picks. DispTbl writes up to 23 rows of Dplay, starting
' at Dtop, into the label arrays L1 to L6, using Ura_Ang and XY_set for the shown angle and
' offset. SetParts separately groups Play by part name into Ptbl, with counts split by flg, and
' sorts it by the padded key Sigcnv makes. BtoS turns a zero-ended byte buffer into text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common.UpgradeUtility
Imports VBExcelWorkbook = Microsoft.Office.Interop.Excel.Workbook
Imports VBExcelWorksheet = Microsoft.Office.Interop.Excel.Worksheet
Imports VBExcelApplication = Microsoft.Office.Interop.Excel.Application
Imports Excel = Microsoft.Office.Interop.Excel
Imports VBExcelRange = Microsoft.Office.Interop.Excel.Range
Partial Friend Class Mountmain

    Inherits System.Windows.Forms.Form
    ' *******************************
    '        実装参照         (8 \mount\mountmain.frm)
    ' *******************************
    ''' <summary>
    ''' Comb sort of Dplay(0..Parts2) by the key chosen with Srtf; it also marks the active header
    ''' red. It is not stable, so rows equal on every key may end in any order.
    ''' </summary>
    Private Sub Psort()
        ' Any runtime error jumps to L0, which restores the default cursor and reports it; Dplay
        ' may then be left partly reordered.
        On Error GoTo L0
        Dim i, j, k, n, cod As Short
        Dim wpl As Part_Lay
        ' Parts2 is the last index of Dplay, not a count, so n < 1 means at most one row and
        ' nothing to sort; header colours then stay as they were.
        n = Parts2
        If n < 1 Then Exit Sub
        ' An Srtf outside 0 to 3 matches no case, so both the order and the header colours are
        ' left untouched.
        Select Case Srtf
            Case 0 ' 部品記号(REF＋座標) 逆昇順
                Lbl1(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF) '赤
                Lbl1(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(5).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                j = n
                Do
                    ' The gap shrinks by 1.3 per pass, truncated: for n = 10 it runs 7, 5, 3, 2,
                    ' 1, then stays at 1. The loop ends only on a swap-free pass at gap 1, which
                    ' leaves the rows fully sorted.
                    j = VB.Int(j / 1.3)
                    If j < 1 Then j = 1
                    cod = 0
                    ' i = k + j never exceeds n, so every compared pair lies inside Dplay.
                    For k = 0 To n - j
                        i = k + j
                        ' Ascending by Pnm2, then ref2 on ties, both compared as text built from
                        ' the fields, so digits compare character by character.
                        If New String(Dplay(k).Pnm2) > New String(Dplay(i).Pnm2) Then
                            wpl = Dplay(k)
                            Dplay(k) = Dplay(i)
                            Dplay(i) = wpl
                            cod += 1
                        ElseIf New String(Dplay(k).Pnm2) = New String(Dplay(i).Pnm2) Then
                            If New String(Dplay(k).ref2) > New String(Dplay(i).ref2) Then
                                wpl = Dplay(k)
                                Dplay(k) = Dplay(i)
                                Dplay(i) = wpl
                                cod += 1
                            End If
                        End If
                    Next
                Loop Until cod = 0 And j = 1
            Case 1 ' REF(Sig)+座標 順昇順2
                Lbl1(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF) '赤
                Lbl1(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(5).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                j = n
                Do
                    j = VB.Int(j / 1.3)
                    If j < 1 Then j = 1
                    cod = 0
                    For k = 0 To n - j
                        i = k + j
                        ' Ascending by ref2, then Pnm2 on ties.
                        If New String(Dplay(k).ref2) > New String(Dplay(i).ref2) Then
                            wpl = Dplay(k)
                            Dplay(k) = Dplay(i)
                            Dplay(i) = wpl
                            cod += 1
                        ElseIf New String(Dplay(k).ref2) = New String(Dplay(i).ref2) Then
                            If New String(Dplay(k).Pnm2) > New String(Dplay(i).Pnm2) Then
                                wpl = Dplay(k)
                                Dplay(k) = Dplay(i)
                                Dplay(i) = wpl
                                cod += 1
                            End If
                        End If
                    Next
                Loop Until cod = 0 And j = 1
            Case 2 ' 座標ソート (部品記号(REF＋座標) 逆昇順)
                Lbl1(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF) '赤
                Lbl1(5).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                j = n
                Do
                    j = VB.Int(j / 1.3)
                    If j < 1 Then j = 1
                    cod = 0
                    For k = 0 To n - j
                        i = k + j
                        ' Ascending by Hig, then XY(0), then XY(1); these are numeric comparisons,
                        ' so only exactly equal values fall through to the next key.
                        If Dplay(k).Hig > Dplay(i).Hig Then
                            wpl = Dplay(k)
                            Dplay(k) = Dplay(i)
                            Dplay(i) = wpl
                            cod += 1
                        ElseIf Dplay(k).Hig = Dplay(i).Hig Then
                            If Dplay(k).XY(0) > Dplay(i).XY(0) Then
                                wpl = Dplay(k)
                                Dplay(k) = Dplay(i)
                                Dplay(i) = wpl
                                cod += 1
                            ElseIf Dplay(k).XY(0) = Dplay(i).XY(0) Then
                                If Dplay(k).XY(1) > Dplay(i).XY(1) Then
                                    wpl = Dplay(k)
                                    Dplay(k) = Dplay(i)
                                    Dplay(i) = wpl
                                    cod += 1
                                End If
                            End If
                        End If
                    Next
                Loop Until cod = 0 And j = 1
            Case 3 'サイクル順  (部品記号(REF＋座標) 逆昇順)
                Lbl1(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80) '水色
                Lbl1(5).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF) '赤
                j = n
                Do
                    j = VB.Int(j / 1.3)
                    If j < 1 Then j = 1
                    cod = 0
                    For k = 0 To n - j
                        i = k + j
                        ' Ascending by flg first, so smaller flg values come first, then Pnm2,
                        ' then ref2.
                        If Dplay(k).flg > Dplay(i).flg Then
                            wpl = Dplay(k)
                            Dplay(k) = Dplay(i)
                            Dplay(i) = wpl
                            cod += 1
                        ElseIf Dplay(k).flg = Dplay(i).flg Then
                            If New String(Dplay(k).Pnm2) > New String(Dplay(i).Pnm2) Then
                                wpl = Dplay(k)
                                Dplay(k) = Dplay(i)
                                Dplay(i) = wpl
                                cod += 1
                            ElseIf New String(Dplay(k).Pnm2) = New String(Dplay(i).Pnm2) Then
                                If New String(Dplay(k).ref2) > New String(Dplay(i).ref2) Then
                                    wpl = Dplay(k)
                                    Dplay(k) = Dplay(i)
                                    Dplay(i) = wpl
                                    cod += 1
                                End If
                            End If
                        End If
                    Next
                Loop Until cod = 0 And j = 1
        End Select
        Exit Sub
L0:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        k = VB.MsgBox("Prtsort " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
    Private Sub DispTbl()
        On Error GoTo L0
        Dim i, j As Short
        Dim ang As Single
        Dim mx, my As Double
        j = Dtop
        For i = 0 To Dcnt
            L1(i).Text = VB.Trim(New String(Dplay(j).pnm))
            L2(i).Text = VB.Trim(New String(Dplay(j).ref))
            ' A nonzero Zahyou shows XY itself; zero adds the Mtxy offset rotated by the part
            ' angle. Both are shown relative to the origin Cxy.
            If Zahyou <> 0 Then
                L3(i).Text = VB6.Format(Dplay(j).XY(0) - Cxy(0), "0.000") & "," & VB6.Format(Dplay(j).XY(1) - Cxy(1), "0.000")
            Else
                ang = Dplay(j).ang
                mx = Dplay(j).Mtxy(0)
                my = Dplay(j).Mtxy(1)
                ' XY_set rotates mx and my in place; e.g. ang = π/2 with Mtxy (1, 0) gives mx 0
                ' and my 1, so 1 is added to the Y shown.
                XY_set(mx, my, ang)
                L3(i).Text = VB6.Format(Dplay(j).XY(0) + mx - Cxy(0), "0.000") & "," & VB6.Format(Dplay(j).XY(1) + my - Cxy(1), "0.000")
            End If
            ang = Dplay(j).ang
            ' Rows with nonzero flg have their angle mapped through Ura_Ang; only the local copy
            ' changes, so Dplay keeps its angle.
            If Dplay(j).flg <> 0 Then
                ang = Ura_Ang(ang)
            End If
            ' The angle is held in radians and shown in degrees with two decimals.
            L4(i).Text = VB6.Format(ang * 180 / System.Math.PI, "0.00")
            L5(i).Text = VB6.Format(Dplay(j).Hig, "0.00")
            If Dplay(j).flg <> 0 Then L6(i).Text = ResourcesGetString(3745) Else L6(i).Text = ResourcesGetString(6399)
            j += 1
        Next i
        ' Rows past Dcnt are blanked, so a short list leaves no text from an earlier, longer one.
        If 22 > Dcnt Then
            For i = Dcnt + 1 To 22
                L1(i).Text = ""
                L2(i).Text = ""
                L3(i).Text = ""
                L4(i).Text = ""
                L5(i).Text = ""
                L6(i).Text = ""
            Next i
        End If
        Exit Sub
L0:
        ' Error 53 clears Bufend and continues at the next statement; any other error shows a
        ' message and leaves the rest of the table unfilled.
        If Err.Number = 53 Then
            Bufend = 0
            Resume Next
        End If
        i = VB.MsgBox("DispTbl " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
    Private Sub SetParts()
        On Error GoTo L7
        Dim i, j As Short
        Dim pnms As String
        Dim wpt As Part_H
        Dim pit, kk As Short
        ' Ptbl starts with one slot per Play row, the most it can need if every name differs;
        ' Parts3 tracks its last used index, and the later ReDim Preserve trims to it.
        ReDim Ptbl(Parts)
        For i = 0 To Parts
            Ptbl(i).Initialize()
            Ptbl(i).pcnt(0) = 0
            Ptbl(i).pcnt(1) = 0
        Next i
        Parts3 = -1
        For i = 0 To Parts
            pnms = New String(Play(i).pnm)
            ' This is a linear search over the names seen so far. A match bumps that entry's count
            ' and skips adding a new one.
            For j = 0 To Parts3
                If pnms = New String(Ptbl(j).pnm) Then
                    ' pcnt(1) counts rows with nonzero flg and pcnt(0) counts rows with flg 0.
                    If Play(i).flg <> 0 Then
                        Ptbl(j).pcnt(1) += 1
                    Else
                        Ptbl(j).pcnt(0) += 1
                    End If
                    GoTo SPL0 ' ************ ↓
                End If
            Next j
            Parts3 += 1
            Ptbl(Parts3).pnm = pnms
            If Play(i).flg <> 0 Then
                Ptbl(Parts3).pcnt(1) += 1
            Else
                Ptbl(Parts3).pcnt(0) += 1
            End If
SPL0: '********* ↑ 
        Next i
        ReDim Preserve Ptbl(Parts3)
        For j = 0 To Parts3
            pnms = New String(Ptbl(j).pnm)
            ' Pnms is the sort key, padded to 50 characters by Sigcnv so numeric suffixes compare
            ' in number order.
            Ptbl(j).Pnms = Sigcnv(pnms, 50)
        Next j
        pit = Parts3
        Do
            ' This is the same comb sort as Psort, ascending by Pnms; with zero or one entry, the
            ' single gap-1 pass finds nothing to swap.
            pit = VB.Int(pit / 1.3)
            If pit < 1 Then pit = 1
            kk = 0
            For j = 0 To Parts3 - pit
                i = j + pit
                If New String(Ptbl(j).Pnms) > New String(Ptbl(i).Pnms) Then
                    wpt = Ptbl(j)
                    Ptbl(j) = Ptbl(i)
                    Ptbl(i) = wpt
                    kk += 1
                End If
            Next j
        Loop Until kk = 0 And pit = 1
        Exit Sub
L7:
        If Err.Number = 53 Then
            Bufend = 0
            Resume Next
        End If
        i = VB.MsgBox("SetParts " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
    Private Sub SetTbl(ByRef flg As Short)
        Dim i, j, DipflgS As Short
        Dim leg, pn As String
        pn = ""
        On Error GoTo L7
        ' Dipf 0 takes every row; any other value passes only rows whose flg equals Dipf - 1.
        DipflgS = Dipf - 1
        ' This first pass only checks that at least one row passes both filters, jumping to SL1 on
        ' the first hit; running off the end means nothing matched.
        For i = 0 To Parts
            If Dipf = 0 Then GoTo SL0
            If Play(i).flg <> DipflgS Then GoTo lp2
SL0:
            ' OutPart 0 takes all types, 1 takes only BTYP 0, and any other value takes only BTYP
            ' 1.
            If OutPart = 0 Then GoTo SL1
            If OutPart = 1 Then
                If Play(i).BTYP = 0 Then GoTo SL1 Else GoTo lp2
            End If
            If Play(i).BTYP = 1 Then GoTo SL1
lp2:
        Next i
        ' The message names the Dipf choice and the OutPart label; flg = 1 then tells the caller
        ' nothing was extracted, while Dplay and Parts2 keep their previous contents.
        If Dipf = 1 Then leg = ResourcesGetString(6401) Else leg = ResourcesGetString(3747)
        Select Case OutPart
            Case 0
                pn = ""
            Case 1
                pn = "DIP"
            Case 2
                pn = "SMD"
        End Select
        i = VB.MsgBox(leg & pn & ResourcesGetString(6193), 0, ResourcesGetString(1562))
        flg = 1
        Exit Sub

SL1:    ' ********************************* 抽　出
        ' OldDipf records the filter the new Dplay is built with.
        OldDipf = Dipf
        ReDim Dplay(Parts)
        Parts2 = 0
        For i = 0 To Parts
            ' The same two filters as the first pass are applied again, this time copying each
            ' passing row into Dplay in Play order.
            If Dipf = 0 Or Play(i).flg = DipflgS Then
                If OutPart = 0 Then GoTo PL1
                If OutPart = 1 Then
                    If Play(i).BTYP = 0 Then GoTo PL1 Else GoTo lp1
                End If
                If Play(i).BTYP = 1 Then GoTo PL1
                GoTo lp1
PL1:
                '    ************************** 
                Dplay(Parts2) = Play(i)
                Parts2 += 1
            End If
lp1:
        Next i
        ' Parts2 becomes the last index; the first pass found at least one row, so it is 0 or more
        ' here.
        Parts2 = Parts2 - 1 ' 抽出結果 ops2:対象index数 
        ReDim Preserve Dplay(Parts2)
        Lb2(0).Text = VB.Trim(Str(Parts2 + 1)) ' 捕獲数
        ' SCRL is 1 only while the scroll bar is being reconfigured.
        SCRL = 1
        ' Dcnt = 22 means 23 visible rows, numbered 0 to 22.
        Dcnt = 22 ' 表示限界 (0-22)　表示行数-1（行目の最大が22)
        If Parts2 > Dcnt Then
            VS1.Visible = True
            ' If LargeChange reads the same at both steps, the net result is Maximum = Parts2 with
            ' LargeChange 23, so the highest reachable Value is Parts2 - 22; e.g. Parts2 = 30
            ' allows values 0 to 8, and the last page shows rows 8 to 30.
            VS1.Maximum = Parts2 - 22 + VS1.LargeChange - 1
            j = 23
            VS1.Maximum = VS1.Maximum + j - VS1.LargeChange
            VS1.LargeChange = j
            VS1.Value = 0
        Else
            ' With 23 rows or fewer, every row fits, so Dcnt shrinks to the last index and the
            ' scroll bar is hidden.
            Dcnt = Parts2
            VS1.Visible = False
        End If
        SCRL = 0
        ' Sorting happens after the scroll setup and uses the current Srtf.
        Psort()
        flg = 0
        Exit Sub
L7:
        If Err.Number = 53 Then
            Bufend = 0
            Resume Next
        End If
        VB.MsgBox("SetTbl " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
    Function Sigcnv(ByRef st As String, ByRef Slen As Short) As String
        Dim i, rds As Short
        Dim sig, sig2 As String
        Dim numStr, numPad As String
        Dim kls, kk, kl As Short
        On Error GoTo L0
        sig = VB.Trim(st)
        kl = VB.Len(sig)
        If kl = 0 Then Sigcnv = "" : Exit Function
        kls = 0
        ' Strings already Slen or longer come back trimmed but otherwise unchanged.
        If kl >= Slen Then
            Sigcnv = sig
            Exit Function
        End If
        ' Walks back from the end while characters lie between "/" and ":", the digits 0 to 9,
        ' leaving rds at the first digit of the trailing run.
        For i = kl To 1 Step -1
            If VB.Mid(sig, i, 1) > "/" And VB.Mid(sig, i, 1) < ":" Then
                kls = 1
                rds = i
            Else
                Exit For
            End If
        Next i
        If kls <> 0 Then ' (3/25)
            ' A string made only of digits is returned as it is, unpadded.
            If rds - 1 = 0 Then Sigcnv = sig : Exit Function  ' 文字列が数値
            sig2 = VB.Left(sig, rds - 1)
            numStr = VB.Right(sig, (kl - rds) + 1)
            ' With Slen 50, "R12" splits into "R" and 12 and becomes "R" & 47 zeros & "12", while
            ' "R2" gets 48 zeros and so sorts before it. Leading zeros are lost, so "R007" and
            ' "R7" give the same key. A suffix above 32767 overflows CShort, raising error 6, and
            ' L0 then returns the trimmed string.
            kk = CShort(VB.Val(numStr))
            numPad = VB.Trim(Str(kk))
            If VB.Len(sig2) + VB.Len(numPad) < Slen Then
                numPad = New String("0"c, Slen - VB.Len(sig2) - VB.Len(numPad)) & numPad
            End If
            Sigcnv = sig2 & numPad
            Exit Function
        Else
            If VB.Len(sig) < Slen Then
                ' With no trailing digits, zeros are appended on the right up to Slen, e.g. "C"
                ' becomes "C" & 49 zeros.
                sig += New String("0"c, Slen - VB.Len(sig))
            End If
            Sigcnv = sig
            Exit Function
        End If
        Exit Function
L0:
        If Err.Number = 6 Then
            Sigcnv = sig
            Exit Function
        End If
    End Function
    Private Function BtoS(ByRef B() As Byte, ByRef j As Short) As String
        Dim i As Short
        On Error GoTo L0
        BtoS = ""
        ' Reads at most j bytes and stops at the first zero byte, so j is an upper bound rather
        ' than the exact length; each byte maps to a character through Chr.
        For i = 0 To j - 1
            If B(i) = 0 Then Exit For
            BtoS = BtoS & VB.Chr(B(i))
        Next i
        Exit Function
L0:
        ' After the report, Resume Next continues with the following statement.
        i = VB.MsgBox("BtoS " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Resume Next
    End Function
    Private Function Ura_Ang(ByRef ang As Single) As Single
        ' *************************** (9/24)
        Ura_Ang = ang
        ' Angles within 0.001 of zero are returned unchanged and ang is left alone; otherwise the
        ' caller's ang is rewritten as well.
        If System.Math.Abs(ang) < 0.001 Then Exit Function
        ' A negative angle is first shifted up by PAI2, then mirrored to PAI2 - ang, and a result
        ' of PAI2 or more is wrapped back down.
        If ang < 0 Then ang = ang + PAI2
        ang = PAI2 - ang
        If ang >= PAI2 Then ang = ang - PAI2
        Ura_Ang = ang
    End Function
    Private Sub XY_set(ByRef x1 As Double, ByRef y1 As Double, ByRef ang As Single)
        ' *************************** (9/24)
        Dim r, tr As Double
        ' Nothing changes when the angle, or the point's distance from the origin, is under 0.001.
        If System.Math.Abs(ang) < 0.001 Then Exit Sub
        r = System.Math.Sqrt(x1 * x1 + y1 * y1)
        If r < 0.001 Then Exit Sub
        ' Points on or near an axis get their direction set directly, avoiding division by a
        ' near-zero x1.
        If System.Math.Abs(y1) < 0.001 Then
            If x1 < 0.0# Then tr = System.Math.PI Else tr = 0.0#
        ElseIf System.Math.Abs(x1) < 0.001 Then
            If y1 < 0.0# Then tr = -System.Math.PI / 2 Else tr = System.Math.PI / 2
        Else
            tr = System.Math.Atan(y1 / x1)
            ' Atan only returns -π/2 to π/2, so π is added when x1 is negative to put the
            ' direction in the left half-plane.
            If x1 < 0 Then tr = tr + System.Math.PI
        End If
        ' The rotation adds ang to the direction and keeps the length r, writing the new point
        ' back through the ByRef x1 and y1.
        tr = tr + ang
        x1 = r * System.Math.Cos(tr)
        y1 = r * System.Math.Sin(tr)
        ' Results under 0.0001 are snapped to 0, which drops floating-point residue such as
        ' cos(π/2).
        If System.Math.Abs(x1) < 0.0001 Then x1 = 0
        If System.Math.Abs(y1) < 0.0001 Then y1 = 0 : Exit Sub
    End Sub
End Class
