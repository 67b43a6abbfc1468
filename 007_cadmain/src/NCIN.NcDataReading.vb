' Turns NC drill data into the NW point list, where each hole, slot or G00/G01 line becomes one or
' more entries holding a position, tool number and diameter. NC_DATA_GET pulls records from getrec
' until it signals the end, and walks each record through labelled jumps. Modal codes (G00/G01,
' G80/G81, G90/G91) update state and send the rest of the line back to MAIN_L. T words set the
' current tool and its diameter, X/Y words move the current position, and G85, R and M05 emit
' points. Digit format, zero padding, scale, offset and the inch flag come from NP; NW grows in
' Tsiz blocks bounded by Tend, and Max counts the filled entries.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common
Partial Friend Class NCIN
	Inherits System.Windows.Forms.Form
	'読込み寸法
	
	
	' '
	' ' NCデータ読込み処理
	' '
    Private Sub NC_DATA_GET()
        Dim To_F As Short
        ' Line-drawing state: 0 is idle; 1 follows G00, and the next coordinate is stored in U, W
        ' as the start; 2 follows a later G01, and the next coordinate ends the line, which is
        ' then laid out as points.
        Dim Gf As Byte
        Dim gr, U, W As Single
        ' x0, y0 hold the current position in raw units; x1, y1 hold the values just read, either
        ' an absolute target or an incremental step.
        Dim Absin, g0, x0, x1, y0, y1, xp, yp, LL, ss As Single
        ' ZS is 10 raised to NP.KETA(1), the count of decimal digits; raw integers are divided by
        ' it, e.g. KETA(1)=3 gives ZS=1000, so X12500 means 12.5.
        Dim ZS As Long
        Dim sw, i, j, k, rep As Short
        ' ASp is 0 for absolute and 1 for incremental coordinates; T0 is 1 when the number just
        ' read had a decimal point and therefore is not divided by ZS.
        Dim ASp, T0 As Byte
        Dim dat, d1, d3 As String
        Dim GB As Single
        ' Diameter per tool number, filled from the C value of T words; a zero entry means none
        ' was given, and GB is used instead.
        Dim Sz(500) As Single
        Dim sm As Byte

        Gf = 0
        On Error GoTo ENDP
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Fallback diameter until a T word sets it to 0.4 times the tool number.
        GB = 0.8
        Max = 0
        ' Tend is the current upper bound of NW; whenever Max reaches it, NW is enlarged by Tsiz
        ' with its contents preserved.
        Tend = Tsiz
        ReDim NW(Tsiz)
        ASp = NP.ZA

        ' sm = 1 records a hole at every coordinate line; sm = 0 records one only on M05, so
        ' NP.FMT = 1 starts in the M05 mode until G80/G81 switches it.
        If NP.FMT = 1 Then
            sm = 0
        Else
            sm = 1
        End If

        ZS = 1
        For i = 1 To NP.KETA(1)
            ZS = ZS * 10
        Next i
        ' Full digit count; when NP.ZERO = 1, numbers without a point are right-padded with zeros
        ' to this length, e.g. KETA 2 and 4 give 6, so X125 becomes 125000 and ZS=10000 turns it
        ' into 12.5.
        ZeroSP = NP.KETA(0) + NP.KETA(1)

        For i = 0 To 100
            Sz(i) = 0
        Next

        sw = 0
        x0 = 0
        y0 = 0
LOOP_S:
        ' An empty record with To_F = 1 marks the end of the data and leaves through
        ' go_only_strok; other empty records are skipped.
        dat = getrec(To_F)
        If To_F = 1 And dat = "" Then GoTo go_only_strok

MAIN_L:
        ' MAIN_L is re-entered with whatever remains after a leading code is consumed, so several
        ' codes on one line are handled in turn.
        dat = Trim(dat)
        If dat = "" Or dat = "%" Then GoTo LOOP_S
        '           ChrW$（１０）で連結されている場合今は無視する
        If VB.Left(dat, 1) = "%" Then
            ' A leading % is dropped and the rest of the line is parsed again.
            dat = VB.Right(dat, Len(dat) - 1)
            GoTo MAIN_L
        End If

        '穴径を捕らえる
        If VB.Left(dat, 3) = "G00" Then
            ' G00 only arms line drawing; G01 moves to stage 2 only when G00 came first, so a lone
            ' G01 draws nothing.
            Gf = 1
            If Len(dat) > 3 Then
                dat = VB.Right(dat, Len(dat) - 3)
                GoTo MAIN_L
            End If
            GoTo LOOP_S
        End If
        If VB.Left(dat, 3) = "G01" Then
            If Gf = 1 Then Gf = 2
            If Len(dat) > 3 Then
                dat = VB.Right(dat, Len(dat) - 3)
                GoTo MAIN_L
            End If
            GoTo LOOP_S
        End If
        If VB.Left(dat, 1) = "T" Then
            d1 = ""
            ' The digits after T form the tool number sw, which also indexes Sz; scanning stops at
            ' the first non-digit.
            For j = 2 To Len(dat)
                If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                    Exit For
                End If
                d1 = d1 & Mid(dat, j, 1)
            Next
            If d1 <> "" Then
                sw = Val(d1)
                GB = sw * 0.4
            End If
            ' If the T word fills the whole line, j ends one past its length; otherwise the
            ' remainder is searched for a C diameter, and any other text on the line is ignored.
            If j = Len(dat) + 1 Then
                GoTo LOOP_S
            Else
                dat = VB.Right(dat, Len(dat) - j + 1)
                j = InStr(dat, "C")
                If j > 0 And j < Len(dat) Then
                    dat = VB.Right(dat, Len(dat) - j)
                    j = InStr(dat, ".")
                    ' Without a point, the diameter is padded like a coordinate and divided by ZS
                    ' only if it exceeds 9, so with no padding C3 stays 3 while C3000 with ZS=1000
                    ' also gives 3.
                    If j = 0 Then
                        If NP.ZERO = 1 Then
                            If Len(dat) < ZeroSP Then
                                For k = 1 To ZeroSP - Len(dat)
                                    dat = dat & "0"
                                Next
                            End If
                        End If
                        If Val(dat) > 9 Then
                            gr = Val(dat) / ZS
                        Else
                            gr = Val(dat)
                        End If
                        Sz(sw) = gr
                    Else
                        Sz(sw) = Val(dat)
                    End If
                    ' A nonzero NP.T marks inch data, which is converted to millimetres.
                    If NP.T <> 0 Then Sz(sw) = Sz(sw) * 25.4
                End If
                GoTo LOOP_S
            End If
        End If
        If VB.Left(dat, 3) = "G80" Or VB.Left(dat, 3) = "G81" Then
            If VB.Left(dat, 3) = "G80" Then
                sm = 0
            Else
                sm = 1
            End If
            If Len(dat) > 3 Then
                dat = VB.Right(dat, Len(dat) - 3)
                GoTo MAIN_L
            End If
            GoTo LOOP_S
        End If
        If VB.Left(dat, 3) = "G90" Or VB.Left(dat, 3) = "G91" Then
            If VB.Left(dat, 3) = "G90" Then
                ASp = 0
            Else
                ASp = 1
            End If
            If Len(dat) > 3 Then
                dat = VB.Right(dat, Len(dat) - 3)
                GoTo MAIN_L
            End If
            GoTo LOOP_S
        End If

        '座標の取得
        If VB.Left(dat, 1) = "X" Or VB.Left(dat, 1) = "Y" Then
            ' In incremental mode an axis missing from the line adds a zero step; in absolute mode
            ' it keeps the previous position.
            If ASp <> 0 Then
                x1 = 0 '相対
                y1 = 0
            Else
                x1 = x0 '絶対
                y1 = y0
            End If
            g0 = 0
            d1 = ""
            ' Collects sign, point and digit characters after the axis letter; j then points at
            ' the character that ended the number, or one past the end.
            For j = 2 To Len(dat)

                If Mid(dat, j, 1) <> "+" And Mid(dat, j, 1) <> "-" And Mid(dat, j, 1) <> "." Then
                    If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                        Exit For
                    End If
                End If
                d1 = d1 & Mid(dat, j, 1)
            Next
            ' T0 is decided by the first number alone, and a second axis on the same line reuses
            ' it.
            T0 = 0
            If d1 <> "" Then
                If InStr(1, d1, ".") > 0 Then
                    T0 = 1
                End If
                If T0 = 0 And NP.ZERO = 1 Then
                    ' The sign is stripped before padding and restored afterwards, so only the
                    ' digits are lengthened, e.g. -25 with ZeroSP 6 becomes -250000.
                    If UpgradeUtility.LeftB(d1, 1) = "+" Or UpgradeUtility.LeftB(d1, 1) = "-" Then
                        d3 = UpgradeUtility.LeftB(d1, 1)
                        d1 = VB.Right(d1, Len(d1) - 1)
                    Else
                        d3 = ""
                    End If
                    If Len(d1) < ZeroSP Then
                        For k = 1 To ZeroSP - Len(d1)
                            d1 = d1 & "0"
                        Next
                    End If
                    If d3 <> "" Then d1 = d3 & d1
                End If
            End If
            If d1 <> "" Then g0 = Val(d1)
            If VB.Left(dat, 1) = "X" Then x1 = g0
            If VB.Left(dat, 1) = "Y" Then y1 = g0

            '複数座標の取得 X-10Y20
            If j = Len(dat) + 1 Then
                dat = ""
            Else
                ' At most one more X or Y word is read from the line; any text after it stays in
                ' dat for the G85 and M05 checks below.
                dat = VB.Right(dat, Len(dat) - j + 1)
                If VB.Left(dat, 1) = "X" Or VB.Left(dat, 1) = "Y" Then
                    g0 = 0
                    d1 = ""
                    For j = 2 To Len(dat)
                        If Mid(dat, j, 1) <> "+" And Mid(dat, j, 1) <> "-" And Mid(dat, j, 1) <> "." Then
                            If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                                Exit For
                            End If
                        End If
                        d1 = d1 & Mid(dat, j, 1)
                    Next
                    If d1 <> "" Then
                        If T0 = 0 And NP.ZERO = 1 Then
                            If UpgradeUtility.LeftB(d1, 1) = "+" Or UpgradeUtility.LeftB(d1, 1) = "-" Then
                                d3 = UpgradeUtility.LeftB(d1, 1)
                                d1 = VB.Right(d1, Len(d1) - 1)
                            Else
                                d3 = ""
                            End If
                            If Len(d1) < ZeroSP Then
                                For k = 1 To ZeroSP - Len(d1)
                                    d1 = d1 & "0"
                                Next
                            End If
                            If d3 <> "" Then d1 = d3 & d1
                        End If
                        g0 = Val(d1)
                    End If
                    If VB.Left(dat, 1) = "X" Then x1 = g0
                    If VB.Left(dat, 1) = "Y" Then y1 = g0
                    If j = Len(dat) + 1 Then
                        dat = ""
                    Else
                        dat = VB.Right(dat, Len(dat) - j + 1)
                    End If
                End If
            End If

            ' x0, y0 end as the current position: the summed steps in incremental mode, or the
            ' values read in absolute mode.
            If ASp <> 0 Then  '相対
                x0 = x0 + x1
                y0 = y0 + y1
            Else '絶対
                x0 = x1
                y0 = y1
            End If

            ' The coordinate after G00 is only remembered as the line's start; the rest of the
            ' line is parsed, but no point is recorded.
            If Gf = 1 Then
                U = x1
                W = y1
                If dat = "" Then GoTo LOOP_S
                GoTo MAIN_L
            End If
        Else
            ' Lines starting with anything else, such as M05, R or unknown codes, go to go_eee.
            GoTo go_eee
        End If

        If Gf = 2 Then
            xp = x1 - U
            yp = y1 - W
            ' The coordinate after G01 ends the line; Atan only covers the right half-plane, so π
            ' is added when the end lies left of the start.
            Absin = Math.Atan(yp / xp)
            If U > x1 Then
                Absin = Math.PI + Absin
            End If
            LL = Math.Sqrt(xp * xp + yp * yp)
            ' Length and start are brought to real units through ZS only when the end coordinate
            ' had no decimal point.
            If T0 = 0 Then
                LL = LL / ZS
            End If
            xp = U
            yp = W
            If T0 = 0 Then
                xp = xp / ZS
                yp = yp / ZS
            End If
            ' Points are laid every 0.1 units from the start, the start included, so a length of
            ' 0.5 gives about six points; each is mapped through scale NP.SC and offset
            ' NP.OF_Renamed.
            For ss = 0 To LL Step 0.1
                If Tend <= Max Then
                    Tend = Tend + Tsiz
                    ReDim Preserve NW(Tend)
                End If
                NW(Max).NX = xp / NP.SC(0) + NP.OF_Renamed(0)
                NW(Max).NY = yp / NP.SC(1) + NP.OF_Renamed(1)
                NW(Max).t = sw
                If Sz(sw) = 0 Then
                    NW(Max).SZ = GB
                Else
                    NW(Max).SZ = Sz(sw)
                End If
                Max = Max + 1
                xp = xp + Math.Cos(Absin) * 0.1
                yp = yp + Math.Sin(Absin) * 0.1
            Next
            ' Clearing Gf keeps the next coordinate from being taken as another line end.
            Gf = 0
        End If

        ' G85 draws a slot from the position just read (x1, y1) to the X/Y that follow it; U, W
        ' start at the current position, so an omitted axis keeps its value, and the three
        ' characters dropped are the G85 code expected at the front.
        If InStr(dat, "G85") > 0 Then
            U = x0
            W = y0
            dat = VB.Right(dat, Len(dat) - 3)
            ' X/Y words are read until a non-axis character appears or at most one character
            ' remains.
            Do
                If (VB.Left(dat, 1) = "X") Or (VB.Left(dat, 1) = "Y") Then
                    g0 = 0
                    d1 = ""
                    For j = 2 To Len(dat)
                        If Mid(dat, j, 1) <> "+" And Mid(dat, j, 1) <> "-" And Mid(dat, j, 1) <> "." Then
                            If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                                Exit For
                            End If
                        End If
                        d1 = d1 & Mid(dat, j, 1)
                    Next
                    If d1 <> "" Then
                        If T0 = 0 And NP.ZERO = 1 Then
                            If UpgradeUtility.LeftB(d1, 1) = "+" Or UpgradeUtility.LeftB(d1, 1) = "-" Then
                                d3 = UpgradeUtility.LeftB(d1, 1)
                                d1 = VB.Right(d1, Len(d1) - 1)
                            Else
                                d3 = ""
                            End If
                            If Len(d1) < ZeroSP Then
                                For k = 1 To ZeroSP - Len(d1)
                                    d1 = d1 & "0"
                                Next
                            End If
                            If d3 <> "" Then d1 = d3 & d1
                        End If
                        g0 = Val(d1)
                    End If
                    If VB.Left(dat, 1) = "X" Then U = g0
                    If VB.Left(dat, 1) = "Y" Then W = g0
                    If j = Len(dat) + 1 Then
                        dat = ""
                    Else
                        dat = VB.Right(dat, Len(dat) - j + 1)
                    End If
                Else
                    Exit Do
                End If
            Loop While Len(dat) > 1
            xp = U - x1
            yp = W - y1
            Absin = Math.Atan(yp / xp)
            ' The angle is corrected as for lines, but the slot runs from x1, y1 toward U, W.
            If U < x1 Then
                Absin = Math.PI + Absin
            End If
            LL = Math.Sqrt(xp * xp + yp * yp)
            If T0 = 0 Then
                LL = LL / ZS
            End If
            xp = x1
            yp = y1
            If T0 = 0 Then
                xp = xp / ZS
                yp = yp / ZS
            End If
            i = 0

go_pol:
            For ss = 0 To LL Step 0.1
                If Tend <= Max Then
                    Tend = Tend + Tsiz
                    ReDim Preserve NW(Tend)
                End If
                NW(Max).NX = xp / NP.SC(0) + NP.OF_Renamed(0)
                NW(Max).NY = yp / NP.SC(1) + NP.OF_Renamed(1)
                NW(Max).t = sw
                If Sz(sw) = 0 Then
                    NW(Max).SZ = GB
                Else
                    NW(Max).SZ = Sz(sw)
                End If
                Max = Max + 1
                xp = xp + Math.Cos(Absin) * 0.1
                yp = yp + Math.Sin(Absin) * 0.1
                i = i + 1
            Next
            ' A slot shorter than 0.1 puts down only its start point, so the loop is rerun from
            ' the end point; i is set to -2 so the counter cannot reach 1 again, and the second
            ' pass is the last.
            If i = 1 And LL <> 0 Then
                i = -2
                xp = U
                yp = W
                If T0 = 0 Then
                    xp = xp / ZS
                    yp = yp / ZS
                End If
                GoTo go_pol
            End If
            ' Slots return directly, so the G85 line adds no separate hole point.
            GoTo LOOP_S
        End If

        ' Adds a hole at the current position for every coordinate line in sm = 1 mode, or in sm =
        ' 0 mode when M05 follows the coordinates on the same line.
        If sm = 1 Or (sm = 0 And VB.Left(dat, 3) = "M05") Then
            If Tend <= Max Then
                Tend = Tend + Tsiz
                ReDim Preserve NW(Tend)
            End If
            If T0 <> 0 Then
                xp = x0
                yp = y0
            Else
                ' Raw integer positions are divided by ZS before scale and offset are applied.
                xp = x0 / ZS
                yp = y0 / ZS
            End If
            xp = xp / NP.SC(0)
            yp = yp / NP.SC(1)
            xp = xp + NP.OF_Renamed(0)
            yp = yp + NP.OF_Renamed(1)
            NW(Max).NX = xp
            NW(Max).NY = yp
            NW(Max).t = sw
            If Sz(sw) = 0 Then
                NW(Max).SZ = GB
            Else
                NW(Max).SZ = Sz(sw)
            End If
            Max = Max + 1
        End If
        GoTo LOOP_S

go_eee:
        ' M05 on its own line records a hole at the current position in sm = 0 mode.
        If sm = 0 And VB.Left(dat, 3) = "M05" Then
            If Tend <= Max Then
                Tend = Tend + Tsiz
                ReDim Preserve NW(Tend)
            End If
            If T0 <> 0 Then
                xp = x0
                yp = y0
            Else
                xp = x0 / ZS
                yp = y0 / ZS
            End If
            xp = xp / NP.SC(0)
            yp = yp / NP.SC(1)
            xp = xp + NP.OF_Renamed(0)
            yp = yp + NP.OF_Renamed(1)
            NW(Max).NX = xp
            NW(Max).NY = yp
            NW(Max).t = sw
            If Sz(sw) = 0 Then
                NW(Max).SZ = GB
            Else
                NW(Max).SZ = Sz(sw)
            End If
            Max = Max + 1
        ElseIf VB.Left(dat, 1) = "R" Then
            ' R gives a repeat count; the X/Y after it are steps from the last recorded point, and
            ' each repeat adds one more point.
            d1 = ""
            For j = 2 To Len(dat)
                If Mid(dat, j, 1) <> "+" And Mid(dat, j, 1) <> "-" And Mid(dat, j, 1) <> "." Then
                    If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                        Exit For
                    End If
                End If
                d1 = d1 & Mid(dat, j, 1)
            Next
            ' Val turns a missing count into 0, and the line is then skipped below.
            rep = Val(d1)
            dat = VB.Right(dat, Len(dat) - j + 1)
            ' Steps start at zero, so an absent axis does not move the copies.
            x1 = 0
            y1 = 0
DAT99_S:
            g0 = 0
            d1 = ""
            For j = 2 To Len(dat)
                If Mid(dat, j, 1) <> "+" And Mid(dat, j, 1) <> "-" And Mid(dat, j, 1) <> "." Then
                    If Mid(dat, j, 1) < "0" Or Mid(dat, j, 1) > "9" Then
                        Exit For
                    End If
                End If
                d1 = d1 & Mid(dat, j, 1)
            Next
            ' Unlike coordinate words, each step decides its own decimal-point flag.
            If InStr(1, d1, ".") > 0 Then
                T0 = 1
            Else
                T0 = 0
            End If
            ' Max > 0 is required because each copy is built from NW(Max - 1).
            If rep > 0 And Max > 0 And d1 <> "" Then
                If T0 = 0 And NP.ZERO = 1 Then
                    If UpgradeUtility.LeftB(d1, 1) = "+" Or UpgradeUtility.LeftB(d1, 1) = "-" Then
                        d3 = UpgradeUtility.LeftB(d1, 1)
                        d1 = VB.Right(d1, Len(d1) - 1)
                    Else
                        d3 = ""
                    End If
                    If Len(d1) < ZeroSP Then
                        For k = 1 To ZeroSP - Len(d1)
                            d1 = d1 & "0"
                        Next
                    End If
                    If d3 <> "" Then d1 = d3 & d1
                End If
                If T0 <> 0 Then
                    g0 = Val(d1)
                Else
                    g0 = Val(d1) / ZS
                End If
                ' Steps are divided by scale but get no offset, since they are differences; e.g.
                ' R3X100 with ZS=1000, SC(0)=1 and no padding adds three points 0.1 apart to the
                ' right.
                If VB.Left(dat, 1) = "X" Then x1 = g0 / NP.SC(0)
                If VB.Left(dat, 1) = "Y" Then y1 = g0 / NP.SC(1)
                If j < Len(dat) + 1 Then
                    dat = VB.Right(dat, Len(dat) - j + 1)
                    ' Any remaining text is parsed as the next step before the copies are made.
                    GoTo DAT99_S
                End If
                For j = 1 To rep
                    If Tend <= Max Then
                        Tend = Tend + Tsiz
                        ReDim Preserve NW(Tend)
                    End If
                    NW(Max).NX = NW(Max - 1).NX + x1
                    NW(Max).NY = NW(Max - 1).NY + y1
                    NW(Max).t = sw
                    If Sz(sw) = 0 Then
                        NW(Max).SZ = GB
                    Else
                        NW(Max).SZ = Sz(sw)
                    End If
                    Max = Max + 1
                Next
                GoTo LOOP_S
            Else
                GoTo LOOP_S
            End If
        End If
        GoTo LOOP_S

go_only_strok:
        ' Normal end of data restores the cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub

ENDP:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Any runtime error shows its message, and Resume Next continues with the following
        ' statement, so reading goes on with the cursor already reset.
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, " NC_DATA_GET " & UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub
End Class
