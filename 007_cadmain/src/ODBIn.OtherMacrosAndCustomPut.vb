' Turns custom symbol names, such as a shape name followed by "x"-separated numbers, into shape
' macros and registers them in the shared DD_Data_MODULE tables. CustomPut splits the name with
' GetStrN and dispatches to a Cst builder. Each builder resets the form-level capcnt, capmax and
' macrostr state, parses its fields with StrSep and NumCnv, and emits records through CapReg.
' CustomPut then copies captbl into CAPMacro and links new rows in CAPTable, CAPMDTable and
' CAPMSet. CustomChk follows those same links backwards, from a stored symbol name to a command in
' DC_TBL.
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "Private変数"
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

#Region "Custom symbol macro"
    ''' <summary>
    ''' Builds the dogbone macro from fields 1–5 (L2tmp, D1tmp, D2tmp, L1tmp, L3tmp), each converted
    ''' with the form's Unit and divided by 1000. Field 6 starting with "r" picks the round-ended
    ''' variant, and optional field 7 adds HL corner features. Each record opens with CapReg(code,
    ''' 2), takes values through CapReg(value, 0) and ends with CapReg(0, 1).
    ''' </summary>
    Private Sub CstDogborne(ByVal ArgStr As String)
        ' CustomPut copies captbl(0 .. capcnt-1) and macrostr right after this returns, so without
        ' this reset the new macro would be appended to the previous one.
        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim flag As Byte
        Dim Rtmp, D1tmp, D2tmp, L1tmp, L2tmp, L3tmp As Double
        Dim HL As Double = 0
        Dim U As Short = Unit
        Dim tmp, str2 As String
        tmp = StrSep(ArgStr, "x", 1)
        NumCnv(U, L2tmp, tmp)
        L2tmp = L2tmp / 1000
        tmp = StrSep(ArgStr, "x", 2)
        NumCnv(U, D1tmp, tmp)
        D1tmp = D1tmp / 1000
        tmp = StrSep(ArgStr, "x", 3)
        NumCnv(U, D2tmp, tmp)
        D2tmp = D2tmp / 1000
        tmp = StrSep(ArgStr, "x", 4)
        NumCnv(U, L1tmp, tmp)
        L1tmp = L1tmp / 1000
        tmp = StrSep(ArgStr, "x", 5)
        NumCnv(U, L3tmp, tmp)
        L3tmp = L3tmp / 1000
        str2 = StrSep(ArgStr, "x", 6)
        ' CustomPut lowercases the arguments, so "R" also selects the round variant.
        If Microsoft.VisualBasic.Left(str2, 1) = "r" Then
            flag = 1
        Else
            flag = 0
        End If

        ' Both branches emit two kind-21 bars of height D2tmp centred at y = ±(D1tmp - D2tmp)/2;
        ' e.g. D1tmp 10 and D2tmp 2 give y = ±4.
        If flag = 0 Then
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(L2tmp, 0)
            CapReg(D2tmp, 0)
            CapReg(0, 0)
            CapReg((D1tmp - D2tmp) / 2, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(L2tmp, 0)
            CapReg(D2tmp, 0)
            CapReg(0, 0)
            CapReg(-(D1tmp - D2tmp) / 2, 0)
            CapReg(0, 0)
            CapReg(0, 1)
        Else
            ' Here the bars are shortened by D2tmp, and two kind-1 records of size D2tmp are
            ' placed at x = ±(L2tmp - D2tmp)/2, where the shortened bars end.
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(L2tmp - D2tmp, 0)
            CapReg(D2tmp, 0)
            CapReg(0, 0)
            CapReg((D1tmp - D2tmp) / 2, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(L2tmp - D2tmp, 0)
            CapReg(D2tmp, 0)
            CapReg(0, 0)
            CapReg(-(D1tmp - D2tmp) / 2, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(D2tmp, 0)
            CapReg((L2tmp - D2tmp) / 2, 0)
            CapReg((D1tmp - D2tmp) / 2, 0)
            CapReg(0, 1)
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(D2tmp, 0)
            CapReg(-(L2tmp - D2tmp) / 2, 0)
            CapReg((D1tmp - D2tmp) / 2, 0)
            CapReg(0, 1)
        End If

        ' The L1tmp by D1tmp bar sits at x = (L2tmp - L3tmp)/2 - L2tmp, which is -(L2tmp +
        ' L3tmp)/2; e.g. L2tmp 10 and L3tmp 4 give x = -7.
        CapReg(21, 2)
        CapReg(1, 0)
        CapReg(L1tmp, 0)
        CapReg(D1tmp, 0)
        CapReg((L2tmp - L3tmp) / 2 - L2tmp, 0)
        CapReg(0, 0)
        CapReg(0, 0)
        CapReg(0, 1)

        tmp = StrSep(ArgStr, "x", 7)
        ' An empty field 7 skips all HL features. Each group below is added only when its guard
        ' finds room: the length on that side must be at least HL, and D1tmp must exceed 2·D2tmp
        ' by at least 2·HL.
        If tmp.Length > 0 Then
            NumCnv(U, HL, tmp)
            HL = HL / 1000
            If (L3tmp - L1tmp / 2 >= HL) AndAlso (D1tmp - D2tmp * 2 >= HL * 2) Then
                CapReg(21, 2)
                CapReg(1, 0)
                CapReg(HL * 2, 0)
                CapReg(HL * 2, 0)
                CapReg(L3tmp - L1tmp / 2 - L2tmp / 2, 0)
                CapReg(D1tmp / 2 - D2tmp, 0)
                CapReg(0, 0)
                CapReg(0, 1)
                CapReg(1, 2)
                CapReg(0, 0)
                ' The size comes from the shared DD_Data_MODULE.R, not from a macro field. The
                ' record sits at the (-HL, -HL) corner of the 2·HL square just emitted.
                CapReg(DD_Data_MODULE.R * 2, 0)
                CapReg(L3tmp - L1tmp / 2 - L2tmp / 2 - HL, 0)
                CapReg(D1tmp / 2 - D2tmp - HL, 0)
                CapReg(0, 1)

                CapReg(21, 2)
                CapReg(1, 0)
                CapReg(HL * 2, 0)
                CapReg(HL * 2, 0)
                CapReg(L3tmp - L1tmp / 2 - L2tmp / 2, 0)
                CapReg(-D1tmp / 2 + D2tmp, 0)
                CapReg(0, 0)
                CapReg(0, 1)
                CapReg(1, 2)
                CapReg(0, 0)
                CapReg(DD_Data_MODULE.R * 2, 0)
                CapReg(L3tmp - L1tmp / 2 - L2tmp / 2 - HL, 0)
                CapReg(-D1tmp / 2 + D2tmp + HL, 0)
                CapReg(0, 1)

            End If

            ' Same features mirrored to x = L3tmp + L1tmp/2 - L2tmp/2, on the other side of the
            ' L1tmp bar.
            If (L2tmp - L3tmp - L1tmp / 2 >= HL) AndAlso (D1tmp - D2tmp * 2 >= HL * 2) Then
                CapReg(21, 2)
                CapReg(1, 0)
                CapReg(HL * 2, 0)
                CapReg(HL * 2, 0)
                CapReg(L3tmp + L1tmp / 2 - L2tmp / 2, 0)
                CapReg(D1tmp / 2 - D2tmp, 0)
                CapReg(0, 0)
                CapReg(0, 1)
                CapReg(1, 2)
                CapReg(0, 0)
                CapReg(DD_Data_MODULE.R * 2, 0)
                CapReg(L3tmp + L1tmp / 2 - L2tmp / 2 - HL, 0)
                CapReg(D1tmp / 2 - D2tmp - HL, 0)
                CapReg(0, 1)

                CapReg(21, 2)
                CapReg(1, 0)
                CapReg(HL * 2, 0)
                CapReg(HL * 2, 0)
                CapReg(L3tmp + L1tmp / 2 - L2tmp / 2, 0)
                CapReg(-D1tmp / 2 + D2tmp, 0)
                CapReg(0, 0)
                CapReg(0, 1)
                CapReg(1, 2)
                CapReg(0, 0)
                CapReg(DD_Data_MODULE.R * 2, 0)
                CapReg(L3tmp + L1tmp / 2 - L2tmp / 2 - HL, 0)
                CapReg(-D1tmp / 2 + D2tmp + HL, 0)
                CapReg(0, 1)
            End If
        End If

        ' CapReg(-1, -1) closes the macro; every builder here ends with it.
        CapReg(-1, -1)

    End Sub

    ''' <summary>
    ''' Builds the dpack grid. H and W are the outer sizes, L and B are gap widths, and fields 5 and
    ''' 6 are the cell counts hind and wind, which must parse as numbers or CDbl raises an
    ''' exception.
    ''' </summary>
    Private Sub CstDpack(ByVal ArgStr As String)
        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim H, W, L, B, D, L1tmp, L2tmp As Double
        Dim Hk, hind, W1, wind, i, j As Integer
        Dim HL As Double = 0
        Dim U As Short = Unit

        Dim tmp, str2 As String
        tmp = StrSep(ArgStr, "x", 1)
        NumCnv(U, H, tmp)
        H = H / 1000
        tmp = StrSep(ArgStr, "x", 2)
        NumCnv(U, W, tmp)
        W = W / 1000
        tmp = StrSep(ArgStr, "x", 3)
        NumCnv(U, L, tmp)
        L = L / 1000
        tmp = StrSep(ArgStr, "x", 4)
        NumCnv(U, B, tmp)
        B = B / 1000
        hind = CInt(CDbl(StrSep(ArgStr, "x", 5)))
        wind = CInt(CDbl(StrSep(ArgStr, "x", 6)))

        ' Cell sizes are what remains after the gaps, split evenly; e.g. H 10, L 1 and hind 3 give
        ' L1tmp = (10 - 2)/3 ≈ 2.667.
        L1tmp = (H - L * (hind - 1)) / hind
        L2tmp = (W - B * (wind - 1)) / wind
        tmp = StrSep(ArgStr, "x", 7)

        ' With field 7, each cell is drawn as a rounded rectangle: two kind-21 bars, one narrowed
        ' and one shortened by 2·HL, plus four kind-1 records of size 2·HL at the cell corners,
        ' inset by HL.
        If tmp.Length > 0 Then
            NumCnv(Me.Unit, HL, tmp)
            HL = HL / 1000

            For j = 0 To wind - 1
                For i = 0 To hind - 1
                    CapReg(21, 2)
                    CapReg(1, 0)
                    CapReg(L1tmp, 0)
                    CapReg(L2tmp - (HL * 2), 0)
                    ' Cell centres start at -H/2 + L1tmp/2 and step by L1tmp + B along H; along W
                    ' they start at -W/2 + L2tmp/2 and step by L2tmp + L.
                    CapReg(-H / 2 + L1tmp / 2 + (L1tmp + B) * i, 0)
                    CapReg(-W / 2 + L2tmp / 2 + (L2tmp + L) * j, 0)
                    CapReg(0, 0)
                    CapReg(0, 1)
                    CapReg(21, 2)
                    CapReg(1, 0)
                    CapReg(L1tmp - (HL * 2), 0)
                    CapReg(L2tmp, 0)
                    CapReg(-H / 2 + L1tmp / 2 + (L1tmp + B) * i, 0)
                    CapReg(-W / 2 + L2tmp / 2 + (L2tmp + L) * j, 0)
                    CapReg(0, 0)
                    CapReg(0, 1)
                    CapReg(1, 2)
                    CapReg(1, 0)
                    CapReg(HL * 2, 0)
                    CapReg(-H / 2 + L1tmp + (L1tmp + B) * i - HL, 0)
                    CapReg(-W / 2 + L2tmp + (L2tmp + L) * j - HL, 0)
                    CapReg(0, 1)
                    CapReg(1, 2)
                    CapReg(1, 0)
                    CapReg(HL * 2, 0)
                    CapReg(-H / 2 + (L1tmp + B) * i + HL, 0)
                    CapReg(-W / 2 + L2tmp + (L2tmp + L) * j - HL, 0)
                    CapReg(0, 1)
                    CapReg(1, 2)
                    CapReg(1, 0)
                    CapReg(HL * 2, 0)
                    CapReg(-H / 2 + (L1tmp + B) * i + HL, 0)
                    CapReg(-W / 2 + (L2tmp + L) * j + HL, 0)
                    CapReg(0, 1)
                    CapReg(1, 2)
                    CapReg(1, 0)
                    CapReg(HL * 2, 0)
                    CapReg(-H / 2 + L1tmp + (L1tmp + B) * i - HL, 0)
                    CapReg(-W / 2 + (L2tmp + L) * j + HL, 0)
                    CapReg(0, 1)
                Next
            Next
        Else
            ' Without field 7 the grid is one solid H by W rectangle with leading value 1, crossed
            ' by gap bars with leading value 0.
            CapReg(21, 2)
            CapReg(1, 0)
            CapReg(H, 0)
            CapReg(W, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            ' Bar i is placed after i cells and i-1 gaps, counted from +W/2; e.g. W 10, B 1 and
            ' wind 2 give L2tmp 4.5 and a single bar at 5 - 0.5 - 4.5 - 0 = 0.
            For i = 1 To wind - 1
                CapReg(21, 2)
                CapReg(0, 0)
                CapReg(H, 0)
                CapReg(B, 0)
                CapReg(0, 0)
                CapReg((W / 2) - (B / 2) - (i * L2tmp) - ((i - 1) * B), 0)
                CapReg(0, 0)
                CapReg(0, 1)
            Next
            ' The same placement along H uses L1tmp and L, giving hind - 1 bars of thickness L
            ' across the full width W.
            For i = 1 To hind - 1
                CapReg(21, 2)
                CapReg(0, 0)
                CapReg(W, 0)
                CapReg(L, 0)
                CapReg((H / 2) - (L / 2) - (i * L1tmp) - ((i - 1) * L), 0)
                CapReg(0, 0)
                CapReg(0, 0)
                CapReg(0, 1)
            Next
        End If
        CapReg(-1, -1)

    End Sub

    ''' <summary>
    ''' Builds the moire macro. The fields are the two size steps dltmp and ldtmp, the pass count
    ''' mcnt, the cross-line width dstmp, the outer size otmp and an angle.
    ''' </summary>
    Private Sub CstMoire(ByVal ArgStr As String)
        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim mradi, nradi As Single
        Dim mcnt As Integer
        Dim ltmp, dstmp, otmp, dltmp, ldtmp As Double
        Dim angle As Double
        Dim i As Integer

        Dim u As Short = Unit
        Dim tmp As String
        tmp = StrSep(ArgStr, "x", 1)
        NumCnv(u, dltmp, tmp)
        dltmp = dltmp / 1000
        tmp = StrSep(ArgStr, "x", 2)
        NumCnv(u, ldtmp, tmp)
        ldtmp = ldtmp / 1000
        ' mcnt and angle use CInt and CSng directly rather than NumCnv, so Unit and the division
        ' by 1000 do not apply to them.
        mcnt = CInt(StrSep(ArgStr, "x", 3))
        tmp = StrSep(ArgStr, "x", 4)
        NumCnv(u, dstmp, tmp)
        dstmp = dstmp / 1000
        tmp = StrSep(ArgStr, "x", 5)
        NumCnv(u, otmp, tmp)
        otmp = otmp / 1000
        angle = CSng(StrSep(ArgStr, "x", 6))

        ' The angle is mirrored; e.g. 30 becomes 330.
        angle = 360 - angle

        ' Each pass emits a kind-1 record with leading 1 at the current size and one with leading
        ' 0 after subtracting dltmp, then steps down by ldtmp. For example, otmp 10, dltmp 1,
        ' ldtmp 1 and mcnt 2 give sizes 10, 9, 8, 7 with leading values 1, 0, 1, 0.
        ltmp = otmp
        For i = 0 To mcnt - 1
            CapReg(1, 2)
            CapReg(1, 0)
            CapReg(ltmp, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            ltmp = ltmp - dltmp
            CapReg(1, 2)
            CapReg(0, 0)
            CapReg(ltmp, 0)
            CapReg(0, 0)
            CapReg(0, 0)
            CapReg(0, 1)
            ltmp = ltmp - ldtmp
        Next

        ' Two kind-21 bars, otmp by dstmp and dstmp by otmp, are centred at the origin and share
        ' the mirrored angle, forming the cross.
        CapReg(21, 2)
        CapReg(1, 0)
        CapReg(otmp, 0)
        CapReg(dstmp, 0)
        CapReg(0, 0)
        CapReg(0, 0)
        CapReg(angle, 0)
        CapReg(0, 1)
        CapReg(21, 2)
        CapReg(1, 0)
        CapReg(dstmp, 0)
        CapReg(otmp, 0)
        CapReg(0, 0)
        CapReg(0, 0)
        CapReg(angle, 0)
        CapReg(0, 1)
        CapReg(-1, -1)
    End Sub

    ''' <summary>
    ''' Builds one kind-4 record: after the values 1 and 36 come x,y pairs on an ellipse whose full
    ''' widths are fields 1 and 2.
    ''' </summary>
    Private Sub CstEl(ByVal ArgStr As String)
        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim th, xradi, yradi, xtmp, ytmp As Double
        Dim i As Integer

        Dim u As Short = Unit
        Dim tmp As String
        tmp = StrSep(ArgStr, "x", 1)
        NumCnv(u, xradi, tmp)
        xradi = xradi / 1000
        tmp = StrSep(ArgStr, "x", 2)
        NumCnv(u, yradi, tmp)
        yradi = yradi / 1000

        CapReg(4, 2)
        CapReg(1, 0)
        CapReg(36, 0)
        ' The loop runs 37 times in 10-degree steps, so the last pair repeats the first and closes
        ' the outline. Halving the widths gives semi-axes; e.g. xradi 4 gives x = 2 at i = 0.
        For i = 0 To 36
            th = i * 3.14159265358979 / 18
            xtmp = (xradi / 2) * Math.Cos(th)
            ytmp = (yradi / 2) * Math.Sin(th)
            CapReg(xtmp, 0)
            CapReg(ytmp, 0)
        Next
        CapReg(0, 0)
        CapReg(0, 1)

        CapReg(-1, -1)

    End Sub

    ''' <summary>
    ''' Returns the new CAPTable index, or -1 when the name is "hole", when an unknown name has no
    ''' symbol file, or when the builder emitted nothing. The string is split at its first digit or
    ''' '.', so "rect20x10" gives Mname "rect" and Args "20x10".
    ''' </summary>
    Private Function CustomPut(ByVal CstmStr As String) As Integer
        CustomPut = -1
        Dim i, lcaptr As Integer
        Dim Mname, Args As String

        Mname = LCase(GetStrN(0, CstmStr))
        Args = LCase(GetStrN(1, CstmStr))

        Select Case Mname
            Case "rect"
                CstRect(Args)
            Case "di"
                CstDi(Args)
            Case "oct"
                CstOct(Args)
            Case "donut_s"
                CstDonut_s(Args)
            Case "donut_rc"
                CstDonut_rc(Args)
            Case "donut_o"
                CstDonut_o(Args)
            ' Paired names share one builder and differ only in the integer second argument.
            Case "hex_l", "hex_s"
                If Mname = "hex_l" Then
                    CstHex(Args, 0)
                Else
                    CstHex(Args, 1)
                End If
            Case "bfr", "bfs"
                If Mname = "bfr" Then
                    CstBf(Args, 0)
                Else
                    CstBf(Args, 1)
                End If
            Case "tri"
                CstTri(Args)
            Case "oval_h"
                CstOval_h(Args)
            Case "ths", "thr"
                If Mname = "ths" Then
                    CstTh(Args, 0)
                Else
                    CstTh(Args, 1)
                End If
            Case "s_ths"
                CstS_ths(Args)
            Case "s_tho", "s_thr"
                If Mname = "s_tho" Then
                    CstS_th(Args, 0)
                Else
                    CstS_th(Args, 1)
                End If
            Case "sr_ths"
                CstSr_th(Args)
            Case "rc_ths"
                CstRc_ths(Args)
            Case "rc_tho"
                CstRc_tho(Args)
            Case "o_ths", "oblong_ths"
                If Mname = "o_ths" Then
                    CstO_ths(Args, 0)
                Else
                    CstO_ths(Args, 1)
                End If
            Case "hplate"
                CstHplate(Args)
            Case "rhplate"
                CstRhplate(Args)
            Case "fhplate"
                CstFhplate(Args)
            Case "radhplate"
                CstRadhplate(Args)
            Case "dshape"
                CstDshape(Args)
            Case "cross"
                CstCross(Args)
            Case "dogbone"
                CstDogborne(Args)
            Case "dpack"
                CstDpack(Args)
            Case "el"
                CstEl(Args)
            Case "moire"
                CstMoire(Args)
            ' Returns -1 at once and, unlike the other paths, skips UpdateCustomApt.
            Case "hole"
                Exit Function
            Case Else
                ' Any other name continues only if a file with the exact original string exists in
                ' the step's layout\symbols folder.
                If System.IO.File.Exists(Pdct_Name & "\" & SelectStep & "\layout\symbols\" & CstmStr) = False Then
                    Exit Function
                End If
        End Select

        ' CAPTable(0).NameNo and CAPMDTable(0).NameNo act as counts, so real entries start at
        ' index 1 and each array is resized to count + 1 slots.
        If capcnt > 0 Then
            '-------------
            '  CAPTable
            '-------------
            DD_Data_MODULE.CAPTable(0).NameNo = DD_Data_MODULE.CAPTable(0).NameNo + 1
            ReDim Preserve DD_Data_MODULE.CAPTable(DD_Data_MODULE.CAPTable(0).NameNo)
            DD_Data_MODULE.CAPTable(DD_Data_MODULE.CAPTable(0).NameNo).NameNo = DD_Data_MODULE.CAPTable(0).NameNo
            ' MIndex marks where this macro starts in CAPMacro, so it is read before the copy loop
            ' advances CAPMacroCnt.
            DD_Data_MODULE.CAPTable(DD_Data_MODULE.CAPTable(0).NameNo).MIndex = DD_Data_MODULE.CAPMacroCnt
            lcaptr = DD_Data_MODULE.CAPTable(0).NameNo

            '-------------
            '  CAPMDTable
            '-------------
            DD_Data_MODULE.CAPMDTable(0).NameNo = DD_Data_MODULE.CAPMDTable(0).NameNo + 1
            ReDim Preserve DD_Data_MODULE.CAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo)
            ' Ties the new CAPTable number to the CAPMSet row about to be written at CAPMSetCnt;
            ' CustomChk follows exactly this link.
            DD_Data_MODULE.CAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo).NameNo = DD_Data_MODULE.CAPTable(0).NameNo
            DD_Data_MODULE.CAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo).DIndex = -1
            DD_Data_MODULE.CAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo).MIndex = DD_Data_MODULE.CAPMSetCnt
            DD_Data_MODULE.CAPMDTable(DD_Data_MODULE.CAPMDTable(0).NameNo).Unit = 0

            '-------------
            '  CAP Macro
            '-------------
            If DD_Data_MODULE.CAPMacroCnt + capcnt > DD_Data_MODULE.CAPMacroMax Then
                DD_Data_MODULE.CAPMacroMax = DD_Data_MODULE.CAPMacroMax + capcnt
                ReDim Preserve DD_Data_MODULE.CAPMacro(DD_Data_MODULE.CAPMacroMax)
            End If
            For i = 0 To capcnt - 1
                DD_Data_MODULE.CAPMacro(DD_Data_MODULE.CAPMacroCnt) = captbl(i)
                DD_Data_MODULE.CAPMacroCnt = DD_Data_MODULE.CAPMacroCnt + 1
            Next i

            '---------------------------------
            '  Add Custom Symbol Name to List
            '---------------------------------
            If DD_Data_MODULE.CAPMSetCnt + 1 > DD_Data_MODULE.CAPMSetMax Then
                DD_Data_MODULE.CAPMSetMax = DD_Data_MODULE.CAPMSetMax + 50
                ReDim Preserve DD_Data_MODULE.CAPMSet(1, DD_Data_MODULE.CAPMSetMax)
            End If
            ' Row 0 keeps the full call string as passed, not lowercased; row 1 holds the macro
            ' text accumulated in macrostr.
            DD_Data_MODULE.CAPMSet(0, DD_Data_MODULE.CAPMSetCnt) = CstmStr
            DD_Data_MODULE.CAPMSet(1, DD_Data_MODULE.CAPMSetCnt) = macrostr
            DD_Data_MODULE.CAPMSetCnt = DD_Data_MODULE.CAPMSetCnt + 1

            CustomPut = lcaptr
        End If

        ' Runs after every dispatched name that was not stopped by an early exit, even when
        ' nothing was registered.
        UpdateCustomApt()
    End Function

    ''' <summary>
    ''' For flg 0, returns the text before the first digit or '.'; for any other flg, returns the
    ''' text from that character on. For example, "donut_s30x20" gives "donut_s" or "30x20". An
    ''' empty string, or one with no digit or '.', yields "".
    ''' </summary>
    Public Function GetStrN(ByVal flg As Integer, ByVal OrgStr As String) As String
        Dim StrLen As Integer
        Dim i As Integer
        Dim chr As String

        GetStrN = ""
        StrLen = OrgStr.Length
        If StrLen = 0 Then
            Exit Function
        End If

        For i = 1 To StrLen
            chr = Microsoft.VisualBasic.Mid(OrgStr, i, 1)
            If chr = "." Or chr = "0" Or chr = "1" Or chr = "2" Or chr = "3" Or chr = "4" Or chr = "5" Or chr = "6" Or chr = "7" Or chr = "8" Or chr = "9" Then
                If flg = 0 Then
                    GetStrN = Microsoft.VisualBasic.Left(OrgStr, i - 1)
                Else
                    GetStrN = Microsoft.VisualBasic.Right(OrgStr, OrgStr.Length - i + 1)
                End If
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Maps a stored name to a command code in three steps: the first CAPMSet row equal to Rec,
    ''' then the first CAPMDTable entry whose MIndex is that row, then the first Custom_symbol entry
    ''' in DC_TBL whose R(0) equals that entry's CAPTable number. Returns 0 when any link is
    ''' missing; later duplicates are never examined.
    ''' </summary>
    Private Function CustomChk(ByVal Rec As String) As Integer
        Dim i, j, nameno, cd As Integer
        CustomChk = 0
        For i = 0 To DD_Data_MODULE.CAPMSetCnt - 1
            If DD_Data_MODULE.CAPMSet(0, i) = Rec Then
                For j = 1 To DD_Data_MODULE.CAPMDTable(0).NameNo
                    If i = DD_Data_MODULE.CAPMDTable(j).MIndex Then
                        ' DC_TBL(0).cd is used as the entry count, so the scan starts at index 1.
                        For cd = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd
                            If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(cd).typ = Common.Structures_MODULE.COMMAND_TYPE.Custom_symbol And DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(cd).R(0) = DD_Data_MODULE.CAPMDTable(j).NameNo Then
                                CustomChk = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(cd).cd
                                Exit Function
                            End If
                        Next cd
                        Exit Function
                    End If
                Next j
                Exit Function
            End If
        Next i
    End Function
#End Region

End Class
