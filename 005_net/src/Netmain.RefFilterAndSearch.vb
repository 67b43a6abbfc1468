' Builds filtered views of the net table NetDef.ONet in the display buffer NetDef.TNet, searches
' that view, and fills a few form panels. REFset and SGRP2set scan ONet and apply the same kflg
' filter. They copy each kept entry into TNet, record its ONet index in the matching slot of Ptbl,
' then set Tend, Disp and Bufp and redraw through Adisp. Refsort2 reorders TNet and Ptbl together,
' while Refsort reorders ONet itself. Serch walks TNet from Spoint to Tend and wraps once under
' Sfirst and Sstart. REFset, Refsort, Refsort2, Serch and Setxy end the program on a runtime
' error; SGRP2set only shows a message, and SIGATTR_Disp has no error handler.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

    '検索範囲と頭出しの記録

    Private Function REFset(ByRef s As String) As Boolean
        ' Filters ONet by the reference pattern s and shows the result. Returns True when s is a
        ' bare wildcard or nothing matches, and the current view is then left alone. Returns False
        ' after the filtered view is displayed.
        Dim L As Short
        Dim M As Byte
        Dim tok, s1, s2 As String
        Dim i, ii As Integer
        Dim p As NetDef.TNETPARA
        Dim w1, w2 As String
        Dim sv As String

        w1 = ""
        s1 = ""
        s2 = ""
        p = New NetDef.TNETPARA
        On Error GoTo L11
        s1 = Trim(s)

        ' A bare wildcard would match every entry, so these patterns return at once without
        ' rebuilding the view.
        If s1 = "*" Or s1 = "%" Or s1 = "**" Or s1 = "*%" Then
            REFset = True
            Exit Function
        End If

        '退避
        sv = s1
        '記号チェック
        tok = VB.Right(s1, 1)
        ' Only a trailing * or % counts as a sign. Without one, the match below is exact equality.
        If tok <> "*" And tok <> "%" Then tok = ""

        '記号有り
        If tok <> "" Then
            s1 = VB.Left(s1, Len(s1) - 1)
        End If
        ' A leading * sets M=1, which lets the text occur anywhere in the reference; it only
        ' matters together with a trailing *. Example: with Ref R123, pattern *12* matches (InStr
        ' gives 2) but 12* does not, because M=0 requires position 1. A pattern like *12 with no
        ' trailing sign just compares against 12 exactly.
        If VB.Left(s1, 1) = "*" Then
            s1 = VB.Right(s1, Len(s1) - 1)
            M = 1
        Else
            M = 0
        End If
        ii = 0
        For i = 1 To NetDef.Dcnt
            w2 = Trim(NetDef.ONet(i).Ref)
            If tok = "%" Then
                ' With a trailing %, only the part MojiSep returns in w1 is compared. It goes
                ' through the equality branch below, so that part must equal s1 exactly.
                NetDef.MojiSep(w2, w1, s2)
                w2 = w1
            End If
            If tok = "*" Then
                L = InStr(w2, s1)
                If L >= 1 Then
                    If (M = 0) And (InStr(w2, s1) <> 1) Then GoTo Loop31
                Else
                    GoTo Loop31
                End If
            Else
                If w2 <> s1 Then GoTo Loop31
            End If
            '[09 3/6 JJ&JI]
            If NetDef.kflg <> 0 Then
                Select Case NetDef.kflg
                    Case 1 'J側
                        If NetDef.ONet(i).SFLG = 0 Or NetDef.ONet(i).flg = 0 Or NetDef.ONet(i).flg = 2 Then
                        Else
                            GoTo Loop3
                        End If
                    Case 2 'I側
                        If NetDef.ONet(i).SFLG = 1 Or NetDef.ONet(i).flg = 0 Or NetDef.ONet(i).flg = 2 Then
                        Else
                            GoTo Loop3
                        End If
                    Case 3 '共通
                        If NetDef.ONet(i).flg = 1 Then
                            GoTo Loop3
                        End If
                    Case 4 '固定
                        If NetDef.ONet(i).flg = 0 Then
                            GoTo Loop3
                        End If
                    Case 5 'ENTRYのみの時その対にならないノード
                        If NetDef.ONet(i).flg = 2 Then
                            GoTo Loop3
                        End If
                    Case Else
                        GoTo Loop3
                End Select
                GoTo Loop31
            End If
Loop3:
            ' ii counts the hits. Ptbl(ii) records the ONet index of TNet(ii), so each view row
            ' can be mapped back to its source entry.
            ii = ii + 1
            NetDef.TNet(ii) = NetDef.ONet(i)
            NetDef.Ptbl(ii) = i
Loop31:
        Next i
        If ii = 0 Then
            REFset = True
            Exit Function
        End If

        ' The sort is optional and runs only over the hits. Refsort2 moves the Ptbl entries in
        ' step with the TNet rows.
        If Opt6_1.Checked = True Then
            Call Refsort2(ii)
        End If

        ' Grows ONet, TNet and Ptbl by Msize when fewer than Msize slots remain after the data,
        ' and clears the new ONet slots. Example: Dcnt=95, Msize=10 and Bufend=100 give 105>=100,
        ' so Bufend becomes 110.
        If NetDef.Dcnt + NetDef.Msize >= NetDef.Bufend Then
            NetDef.Bufend = NetDef.Bufend + NetDef.Msize
            ReDim Preserve NetDef.ONet(NetDef.Bufend)
            Call NetDef.Tclear(NetDef.Dcnt + 1, NetDef.Bufend)
            ReDim Preserve NetDef.TNet(NetDef.Bufend)
            ReDim Preserve NetDef.Ptbl(NetDef.Bufend)
        End If
        ' Rows after the hits are blank records whose Ptbl points to successive ONet slots past
        ' Dcnt. Example: with Dcnt=50 and ii=3, rows 4, 5 and 6 map to ONet 51, 52 and 53.
        i = NetDef.Dcnt + 1
        For L = ii + 1 To NetDef.Bufend
            NetDef.TNet(L) = p
            NetDef.Ptbl(L) = i
            i = i + 1
        Next L

        ' ken keeps the pattern as typed, wildcard signs included.
        ken = sv

        Me.L2.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Me.L4.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L5.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L6.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L7.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L8.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)

        ' Tend covers the hits plus Msize blank rows, and Serch also treats it as the end of the
        ' view.
        NetDef.Tend = ii + NetDef.Msize

        ' Scrol is held at 0 while the scroll bar is reset to 1 and Adisp redraws from Bufp=1. It
        ' is set back to 1 only after the redraw.
        NetDef.Disp = 2
        NetDef.Bufp = 1
        Scrol = 0
        VS1.Value = CShort(1)
        NetDef.Adisp()
        Scrol = 1

        VS1.SmallChange = 1
        L = VS1.SmallChange * 5
        VS1.Maximum = NetDef.Bufend
        VS1.Visible = True

        REFset = False
        Exit Function
' Any runtime error ends the whole program with End. A save is offered first only when Hflg is
' nonzero, and netinter.txt is deleted.
L11:
        MsgBox("REFset " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
        If NetDef.Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), 4, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                Call NetDef.DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt") '[06 6/29]
        End
    End Function

    ''' <summary>
    ''' Comb sort of ONet(1..Dcnt), in place and in ascending order of the Refcnv(Ref) strings; TNet
    ''' and Ptbl are not touched.
    ''' </summary>
    Private Sub Refsort()
        On Error GoTo L9
        Dim i, j, k, kk As Integer
        Dim t1, t2 As String
        Dim L As Integer
        Dim tmp As NetDef.TNETPARA

        If NetDef.Dcnt < 2 Then
            Exit Sub
        End If
        k = NetDef.Dcnt
Sort2:
        ' The gap shrinks by a factor of 1.3 each pass and never drops below 1. Example: Dcnt=10
        ' gives gaps 7, 5, 3, 2, 1, and then 1 again until a pass makes no swap.
        k = VB.Int(k / 1.3)
        If k < 1 Then
            k = 1
        End If
        L = 0
        i = NetDef.Dcnt - k
        For j = 1 To i
            kk = j + k
            t1 = NetDef.Refcnv(NetDef.ONet(j).Ref)
            t2 = NetDef.Refcnv(NetDef.ONet(kk).Ref)
            If t1 > t2 Then
                tmp = NetDef.ONet(j)
                NetDef.ONet(j) = NetDef.ONet(kk)
                NetDef.ONet(kk) = tmp
                L = L + 1
            End If
        Next
        ' The sort stops only when the gap is 1 and the last pass swapped nothing.
        If L <> 0 Or k > 1 Then GoTo Sort2

        Exit Sub
L9:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Refsort " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
        If NetDef.Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), 4, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                Call NetDef.DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt") '[06 6/29]
        End
    End Sub
    ''' <summary>
    ''' Runs the same comb sort over TNet(1..n). Ties on Refcnv(Ref) are broken by Refcnv(Tan).
    ''' Every swap also exchanges the Ptbl entries, so Ptbl(j) stays the ONet index of TNet(j).
    ''' </summary>
    Private Sub Refsort2(ByVal n As Integer)
        On Error GoTo L9
        Dim i, j, k, kk, m As Long
        Dim t1, t2 As String
        Dim L As Long
        Dim tmp As NetDef.TNETPARA

        If n < 2 Then
            Exit Sub
        End If
        k = n
Sort2:
        k = VB.Int(k / 1.3)
        If k < 1 Then
            k = 1
        End If
        L = 0
        i = n - k
        For j = 1 To i
            kk = j + k
            t1 = NetDef.Refcnv(NetDef.TNet(j).Ref)
            t2 = NetDef.Refcnv(NetDef.TNet(kk).Ref)
            If t1 > t2 Then
                tmp = NetDef.TNet(j)
                NetDef.TNet(j) = NetDef.TNet(kk)
                NetDef.TNet(kk) = tmp
                m = NetDef.Ptbl(j)
                NetDef.Ptbl(j) = NetDef.Ptbl(kk)
                NetDef.Ptbl(kk) = CInt(m)
                L = L + 1
            ElseIf t1 = t2 Then
                t1 = NetDef.Refcnv(NetDef.TNet(j).Tan)
                t2 = NetDef.Refcnv(NetDef.TNet(kk).Tan)
                If t1 > t2 Then
                    tmp = NetDef.TNet(j)
                    NetDef.TNet(j) = NetDef.TNet(kk)
                    NetDef.TNet(kk) = tmp
                    m = NetDef.Ptbl(j)
                    NetDef.Ptbl(j) = NetDef.Ptbl(kk)
                    NetDef.Ptbl(kk) = CInt(m)
                    L = L + 1
                End If
            End If
        Next
        If L <> 0 Or k > 1 Then GoTo Sort2

        Exit Sub
L9:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Refsort2 " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
        If NetDef.Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), 4, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                Call NetDef.DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt") '[06 6/29]
        End
    End Sub

    ''' <summary>
    ''' Returns the index of the next TNet row whose field chosen by f (0 Sig, 1 Ref, 2 Tan) matches
    ''' the text in Txt6, or 0 if none matches. The search text uses the same wildcard parsing as
    ''' REFset.
    ''' </summary>
    Private Function Serch(ByRef f As Byte) As Integer
        Dim tok, s, s1, mjt As String
        Dim M As Byte
        Dim i As Integer
        Dim w2 As String
        w2 = ""
        s = ""
        On Error GoTo L10
        s1 = Trim(Me.Txt6.Text)
        tok = VB.Right(s1, 1)
        If tok <> "*" And tok <> "%" Then tok = ""
        '記号有り
        If tok <> "" Then
            s1 = VB.Left(s1, Len(s1) - 1)
        End If
        If VB.Left(s1, 1) = "*" Then
            M = 1
            s1 = VB.Right(s1, Len(s1) - 1)
        Else
            M = 0
        End If
        ' Empty text, or text that is only wildcards, returns 0 without scanning.
        If s1 = "" Then
            Serch = 0
            Exit Function
        End If
        mjt = s1
Serch1:
        For i = Spoint To NetDef.Tend
            ' The scan first runs from Spoint to Tend. If nothing is found while Sfirst is 1,
            ' Sfirst is cleared and the scan restarts at row 1. It then stops on reaching Sstart,
            ' so the view is searched once around.
            If (Sfirst = 0) And (i = Sstart) Then
                Exit For
            End If
            ' Any other f leaves w2 as it was for the previous row, which starts out empty.
            Select Case f
                Case 0
                    w2 = Trim(NetDef.TNet(i).Sig)
                Case 1
                    w2 = Trim(NetDef.TNet(i).Ref)
                Case 2
                    w2 = Trim(NetDef.TNet(i).Tan)
            End Select
            ' Moji_conv decides the match, and a nonempty s afterwards counts as a hit at row i.
            Moji_conv(w2, s1, mjt, tok, M, s)
            If s <> "" Then GoTo Loop9
        Next
        ' Reached both when the range runs out and when Exit For stops at Sstart. The stop at
        ' Sstart therefore returns 0.
        i = 0
        If Sfirst = 1 Then
            Sfirst = 0
            Spoint = 1
            GoTo Serch1
        End If

Loop9:
        Serch = i
        Exit Function
L10:
        MsgBox("Serch " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
        If NetDef.Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), 4, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                Call NetDef.DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt") '[06 6/29]
        End
    End Function

    ''' <summary>
    ''' Sets xy at distance sqrt(R(0)^2+R(1)^2) from Play(L1).xy, along the angle Play(L1).Ang in
    ''' radians. Only the length of BTF_DT(L).R is used, not its direction. Example: R=(3,4), Ang=0
    ''' and origin (10,20) give xy=(15,20).
    ''' </summary>
    Private Sub Setxy(ByRef L As Integer, ByRef L1 As Integer, ByRef xy() As Double)
        On Error GoTo L9
        xy(0) = Play(L1).xy(0) + System.Math.Sqrt(DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(0) * DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(0) + DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(1) * DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(1)) * Math.Cos(Play(L1).Ang)
        xy(1) = Play(L1).xy(1) + System.Math.Sqrt(DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(0) * DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(0) + DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(1) * DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(L).R(1)) * Math.Sin(Play(L1).Ang)

        Exit Sub
L9:
        MsgBox("Setxy " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
        If NetDef.Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), 4, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                Call NetDef.DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt") '[06 6/29]
        End
    End Sub

    ''' <summary>
    ''' Lists ONet entries whose nonzero SGRP2 equals KY, or all entries with a nonzero SGRP2 when
    ''' KY is &amp;HFF, through the same kflg filter as REFset. KY below 1, or no hits, leaves the
    ''' view unchanged.
    ''' </summary>
    Private Sub SGRP2set(ByRef KY As Short)
        On Error GoTo L10
        Dim L, i As Integer
        Dim j As Byte

        If KY < 1 Then
            Exit Sub
        End If
        L = 0

        For i = 1 To NetDef.Dcnt
            j = NetDef.ONet(i).SGRP2
            ' Entries with SGRP2 of 0 are never listed, even when KY is &HFF.
            If j <> 0 Then
                If KY = &HFF OrElse KY = j Then
                    If NetDef.kflg <> 0 Then
                        Select Case NetDef.kflg
                            Case 1 'J側
                                If NetDef.ONet(i).SFLG = 0 Or NetDef.ONet(i).flg = 0 Or NetDef.ONet(i).flg = 2 Then
                                Else
                                    GoTo Loop3
                                End If
                            Case 2 'I側
                                If NetDef.ONet(i).SFLG = 1 Or NetDef.ONet(i).flg = 0 Or NetDef.ONet(i).flg = 2 Then
                                Else
                                    GoTo Loop3
                                End If
                            Case 3 '共通
                                If NetDef.ONet(i).flg = 1 Then
                                    GoTo Loop3
                                End If
                            Case 4 '固定
                                If NetDef.ONet(i).flg = 0 Then
                                    GoTo Loop3
                                End If
                            Case 5 'ENTRYのみの時その対にならないノード
                                If NetDef.ONet(i).flg = 2 Then
                                    GoTo Loop3
                                End If
                            Case Else
                                GoTo Loop3
                        End Select
                        GoTo Loop31
                    End If
Loop3:
                    L = L + 1
                    NetDef.TNet(L) = NetDef.ONet(i)
                    NetDef.Ptbl(L) = i
                End If
            End If
Loop31:
        Next
        If L = 0 Then
            Exit Sub
        End If

        Me.L2.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L3.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L4.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L5.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L6.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L7.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
        Me.L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

        ' Unlike REFset, no blank rows are appended and TNet is not padded, so Tend is exactly the
        ' hit count and the view mode is 5.
        NetDef.Tend = L
        NetDef.Disp = 5
        NetDef.Bufp = 1
        Scrol = 0
        VS1.Value = CShort(1)
        NetDef.Adisp()
        Scrol = 1
        ' The scroll bar appears only when the hits exceed Hcnt rows.
        If L <= NetDef.Hcnt Then
            VS1.Visible = False
        Else
            VS1.Visible = True
        End If

        Exit Sub
L10:
        ' This handler only shows a message and returns, so the program keeps running after an
        ' error here.
        MsgBox("PSGRP2set : " & Err.Number & ": " & ErrorToString(), 0, UpgradeUtility.ResourcesGetString(1562))
    End Sub

    ''' <summary>
    ''' Fills label rows 0..MAXSYU from SYUNAME and SYUCOL starting at TOPSYU, so row i shows entry
    ''' TOPSYU+i. TOPSYU+MAXSYU must lie within both arrays.
    ''' </summary>
    Private Sub SIGATTR_Disp()
        Dim j As Short = TOPSYU
        For i As Short = 0 To MAXSYU
            LSyuN(i).Text = SYUNAME(j)
            LSyuC(i).BackColor = System.Drawing.ColorTranslator.FromOle(SYUCOL(j))
            j += 1
        Next i
    End Sub

End Class
