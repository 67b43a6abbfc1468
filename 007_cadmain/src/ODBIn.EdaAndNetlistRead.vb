' Reads two text formats into tables shared by the ODBIn form. EdaRead parses an EDA file of
' layers, nets, TOP links, fiducials and packages with their pins and outlines. NetlistRead parses
' a netlist of numbered nets and points. Both read line by line with a StreamReader, split fields
' by position with StrSep, report progress through PgsSGet, and may switch the shared Unit while
' reading, saving it first and restoring it on return. Inch values are scaled by 25.4 so that
' stored coordinates are in millimetres. In EdaRead, each package's data is collected in local
' buffers and handed to PkgReg when the next PKG line arrives, and once more after the last line.
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "ÉÅÉìÉoïœêî"

#End Region

    ''' <summary>
    ''' Returns 0 when the whole file is read and every PkgReg call succeeds. Returns -1 for a
    ''' missing file, a failed PkgReg, or any runtime error such as a non-numeric field passed to
    ''' CInt or CSng.
    ''' </summary>
    Private Function EdaRead(ByVal FName As String) As Integer
        ' Any error, including a failed numeric conversion of a field, jumps to ErrJmp, which
        ' returns -1.
        On Error GoTo ErrJmp
        Dim STmp As String
        Dim BodyData() As String
        Dim BodyCnt, BodyMax As Short
        Dim ROMtext() As String
        Dim ROMcnt, ROMmax As Short
        Dim PinPnt() As PinSet
        Dim PntCnt, PntMax As Integer
        Dim DblTmp As Double
        If System.IO.File.Exists(FName) = False Then GoTo ErrJmp
        Dim i As Integer
        ' A UNITS line may change Unit while reading, so the caller's value is kept here and
        ' written back on both exits.
        Dim MagFact As Integer = Unit

        ' Each table is allocated Max+1 slots. It is grown by 100 when its count reaches the
        ' limit, and ReDim Preserve keeps the entries already read.
        NetCnt = 0 : PckCnt = 0 : NetMax = 100 : PckMax = 100
        ' Stays -1 until the first PKG line, so lines before any package are never treated as
        ' package content.
        Dim Ncnt As Short = -1                                      '0=Cmp START / 1= Pin —LŒø
        ReDim NetName(NetMax) : ReDim PckName(PckMax)
        SntCnt = 0 : SntMax = 100 : FidCnt = 0 : FidMax = 100
        Dim Fsnt As Byte = 0
        ReDim SntTbl(SntMax) : ReDim FidTbl(FidMax)

        ReDim LayerName(100) : LayerNameCnt = 0                 'ƒŒƒCƒ„[–¼Ý’è

        PadCnt = 0 : PadMax = 100 : ReDim PadData(PadMax)
        ' PinTbl holds one entry per pin across all packages. Each entry links the pin to its
        ' package (cmpid) and to its index in that package's PinPnt (pinid).
        PinCnt = 0 : PinMax = 100 : ReDim PinTbl(PinMax)        'TOPPin’èŽ²
        PkgDcd = -1

        ' Progress is set to a scale of 2000, given the file size as its total, and then advanced
        ' for each line by that line's length.
        Call PgsSGet(0, 0, 2000) 'Progress
        Call PgsSGet(1, Common.FileUtility.GetFileSize(FName, -1), 0)  'Progress

        Dim SR As New System.IO.StreamReader(FName)
        Do Until (SR.EndOfStream)
            Dim S1, S2 As String
            S2 = Trim(SR.ReadLine())
            If S2.Length > 0 Then
                ' Blank lines and lines starting with # are skipped entirely, including the
                ' progress update.
                If InStr(S2, "#") <> 1 Then
                    ' This test is outside the ElseIf chain below and only takes effect when
                    ' VersNo is 8; otherwise Unit keeps the caller's value. Any UNITS line without
                    ' INCH selects millimetres.
                    If InStr(UCase(S2), "UNITS") > 0 Then
                        If VersNo = 8 Then
                            If InStr(UCase(S2), "INCH") > 0 Then
                                Unit = 0 ' 0=INCH / 1=mm 
                            Else
                                Unit = 1
                            End If
                        End If
                    End If
                    ' Keywords are matched case-insensitively and only at the start of the line.
                    ' PKG is tested before PIN, and both are tested before the fallback for
                    ' package content.
                    If InStr(UCase(S2), "LYR") = 1 Then             'ƒŒƒCƒ„[–¼Ý’è
                        ' Fields 2 to 100 are appended after any names already read, stopping at
                        ' the first empty field. LayerName is sized 101 and is not grown here.
                        For i = 2 To 100
                            S1 = StrSep(S2, " ", i)
                            If S1.Length = 0 Then Exit For
                            LayerName(LayerNameCnt) = S1
                            LayerNameCnt += 1
                        Next
                    ElseIf InStr(UCase(S2), "NET") = 1 Then           'Net Name»
                        If InStr(UCase(S2), ";") > 0 Then
                            ' The name is the text after the three-letter keyword, up to a
                            ' semicolon if one is present. For "NET GND;x" the semicolon is at
                            ' position 8, so Mid takes 4 characters from position 4, giving "
                            ' GND", which is trimmed to "GND".
                            S1 = Trim(Mid(S2, 4, InStr(UCase(S2), ";") - 4))
                        Else
                            S1 = Trim(Mid(S2, 4, S2.Length))
                        End If
                        ' NetName has NetMax+1 slots, so index NetMax is still valid and the array
                        ' grows only once the count exceeds it.
                        If NetCnt > NetMax Then
                            NetMax += 100
                            ReDim Preserve NetName(NetMax)
                        End If
                        NetName(NetCnt) = S1
                        NetCnt += 1
                    ElseIf InStr(UCase(S2), "SNT") = 1 Then
                        '-------------------------------TOP/TOPƒŠƒ“ƒN’è‹`
                        If StrSep(S2, " ", 2) = "TOP" Then 'TOP‚©•”•iŠÔ‚©”»’f
                            If SntCnt >= SntMax Then
                                SntMax += 100
                                ReDim Preserve SntTbl(SntMax)
                            End If
                            ' A link belongs to the net declared most recently; an SNT line before
                            ' any NET gets NID -1.
                            SntTbl(SntCnt).NID = NetCnt - 1
                            If StrSep(S2, " ", 3) = "T" Then     'TOP/BOTžÞØ²ÄÞ‹æ•ª
                                SntTbl(SntCnt).Tb = 0   'TOP
                            Else
                                SntTbl(SntCnt).Tb = 1   'BOT
                            End If

                            S1 = StrSep(S2, " ", 4)
                            If S1.Length > 0 Then
                                SntTbl(SntCnt).Cmp = CInt(S1)   'Pad No
                            End If
                            S1 = StrSep(S2, " ", 5)
                            If S1.Length > 0 Then
                                SntTbl(SntCnt).Pin = CInt(S1)   'Pin No
                            End If
                            SntCnt += 1
                            ' Fsnt records whether the latest SNT line was a TOP link, which
                            ' decides whether the FID lines that follow are kept.
                            Fsnt = 1        'TOP Setting
                        Else
                            Fsnt = 0        'TOP Setting KILLED
                        End If
                    ElseIf InStr(UCase(S2), "FID") = 1 Then
                        If Fsnt > 0 Then
                            '-------------------------------------------Fiducial TOP/TOPƒŠƒ“ƒN’è‹`
                            If FidCnt >= FidMax Then
                                FidMax += 100
                                ReDim Preserve FidTbl(FidMax)
                            End If
                            ' A fiducial takes the pad and pin numbers of the last stored TOP
                            ' link, which exists because Fsnt is set only after one is stored.
                            FidTbl(FidCnt).Cmp = SntTbl(SntCnt - 1).Cmp         'PadNo
                            FidTbl(FidCnt).Pin = SntTbl(SntCnt - 1).Pin         'PinNo

                            S1 = StrSep(S2, " ", 2)                             'Fiducial‹æ•ª
                            If S1 = "C" Then                                    'Circle
                                FidTbl(FidCnt).Kind = 0
                            ElseIf S1 = "L" Then                                'Cross Line
                                FidTbl(FidCnt).Kind = 1
                            Else                                                'Line
                                FidTbl(FidCnt).Kind = 2
                            End If
                            FidTbl(FidCnt).Layer = CInt(StrSep(S2, " ", 3))     'ƒŒƒCƒ„[No
                            FidTbl(FidCnt).Fid = CInt(StrSep(S2, " ", 4))       'Fiducial No

                            FidCnt += 1
                        End If
                    ElseIf InStr(UCase(S2), "PKG") = 1 Then
                        ' A package is registered only when the component option is checked and
                        ' the two CmpLayer entries sum above 0. When this fails, the package is
                        ' not named or flushed, but the buffers below are still reset and its pins
                        ' are still parsed into PinPnt and PinTbl.
                        If CompCB.Checked = True And (CmpLayer(0) + CmpLayer(1) > 0) Then
                            ' The previous package is complete once the next PKG line arrives. Its
                            ' name in STmp and its collected pins, body lines and ROM text
                            ' therefore go to PkgReg before the buffers are reset.
                            If Ncnt >= 0 Then
                                If PkgReg(STmp, PinPnt, PntCnt, BodyData, BodyCnt, ROMtext, ROMcnt) < 0 Then GoTo ErrJmp
                            End If
                            If InStr(UCase(S2), ";") > 0 Then
                                STmp = Trim(Mid(S2, 4, InStr(UCase(S2), ";") - 4))
                            Else
                                STmp = Trim(Mid(S2, 4, S2.Length))
                            End If
                            If PckCnt > PckMax Then
                                PckMax += 100
                                ReDim Preserve PckName(PckMax)
                            End If
                            ' STmp keeps the whole text after PKG for the later PkgReg call, while
                            ' PckName stores only its first space-separated field.
                            PckName(PckCnt) = StrSep(STmp, " ", 1)
                            PckCnt += 1
                        End If

                        Ncnt = 0
                        BodyMax = 100 : BodyCnt = 0
                        ReDim BodyData(BodyMax)
                        ROMmax = 100 : ROMcnt = 0
                        ReDim ROMtext(ROMmax)
                        PntMax = 100 : PntCnt = 0
                        ReDim PinPnt(PntMax)
                        ' The package index is written into the next PinTbl slot in advance, where
                        ' the package's first pin finds it. Setting i to -1 marks the next PIN as
                        ' the first of this package.
                        PinTbl(PinCnt).cmpid = PckCnt - 1
                        i = -1
                    ElseIf InStr(UCase(S2), "PIN") = 1 Then
                        If PntCnt >= PntMax Then
                            PntMax += 100
                            ReDim Preserve PinPnt(PntMax)
                        End If
                        PinPnt(PntCnt).Name = StrSep(S2, " ", 2)
                        S1 = StrSep(S2, " ", 3)
                        If S1 = "T" Then                                    'TOP Pattern
                            PinPnt(PntCnt).type = 0
                        ElseIf S1 = "B" Then
                            PinPnt(PntCnt).type = 1
                        Else
                            PinPnt(PntCnt).type = 2
                        End If

                        S1 = StrSep(S2, " ", 4)
                        PinPnt(PntCnt).X = CSng(S1)
                        ' Inch coordinates are scaled to millimetres: an X of 0.1 with Unit 0 is
                        ' stored as 2.54.
                        If Unit = 0 Then PinPnt(PntCnt).X *= 25.4
                        S1 = StrSep(S2, " ", 5)
                        PinPnt(PntCnt).Y = CSng(S1)
                        If Unit = 0 Then PinPnt(PntCnt).Y *= 25.4
                        ' Field 6 is not read. Field 7 gives the electrical type and field 8 the
                        ' mtype.
                        S1 = StrSep(S2, " ", 7)

                        If S1 = "E" Then                    'ELEC
                            PinPnt(PntCnt).etype = 0
                        ElseIf S1 = "M" Then                '—LŒøØ²ÄÞ
                            PinPnt(PntCnt).etype = 1
                        Else
                            PinPnt(PntCnt).etype = 2        '‚»‚ê‚ÈŠO
                        End If

                        S1 = StrSep(S2, " ", 8)
                        ' Letters other than the eight listed leave mtype unchanged. A newly
                        ' allocated slot holds the default 0, the same value as U.
                        Select Case S1
                            Case "S"
                                PinPnt(PntCnt).mtype = 1
                            Case "D"
                                PinPnt(PntCnt).mtype = 2
                            Case "T"
                                PinPnt(PntCnt).mtype = 3
                            Case "R"
                                PinPnt(PntCnt).mtype = 4
                            Case "P"
                                PinPnt(PntCnt).mtype = 5
                            Case "N"
                                PinPnt(PntCnt).mtype = 6
                            Case "H"
                                PinPnt(PntCnt).mtype = 7
                            Case "U"
                                PinPnt(PntCnt).mtype = 0
                        End Select
                        PntCnt += 1
                        Ncnt = 1
                        If PinCnt >= PinMax Then
                            PinMax += 100
                            ReDim Preserve PinTbl(PinMax)
                        End If
                        ' After the first pin, each PinTbl entry copies the package index from the
                        ' previous entry. For the first pin (i = -1), the PKG branch has already
                        ' set it.
                        If i >= 0 Then PinTbl(PinCnt).cmpid = PinTbl(PinCnt - 1).cmpid
                        ' pinid is the pin's position in the current package's PinPnt, counted
                        ' from 0 and reset at each PKG.
                        PinTbl(PinCnt).pinid = PntCnt - 1
                        PinTbl(PinCnt).Name = PinPnt(PntCnt - 1).Name
                        PinCnt += 1
                        i = 0
                    ElseIf Ncnt >= 0 Then
                        ' Lines after a PKG but before its first PIN are kept as BodyData. Lines
                        ' after a pin describe the most recent pin.
                        If PntCnt > 0 Then
                            ' RC sets a rectangle with width from field 4 and height from field 5,
                            ' CR a circle with only a width, and SQ a square with equal sides.
                            ' Each w and h is read back from DblTmp after NumCnv is called with
                            ' Unit and the field.
                            If InStr(UCase(S2), "RC") = 1 Then                  'RECTANGLE (RC x y   (x y))
                                PinPnt(PntCnt - 1).ftype = 1
                                Call NumCnv(Unit, DblTmp, StrSep(S2, " ", 4))
                                PinPnt(PntCnt - 1).w = DblTmp
                                Call NumCnv(Unit, DblTmp, StrSep(S2, " ", 5))
                                PinPnt(PntCnt - 1).h = DblTmp
                            ElseIf InStr(UCase(S2), "CR") = 1 Then
                                PinPnt(PntCnt - 1).ftype = 2
                                Call NumCnv(Unit, DblTmp, StrSep(S2, " ", 4))
                                PinPnt(PntCnt - 1).w = DblTmp
                                PinPnt(PntCnt - 1).h = 0
                            ElseIf InStr(UCase(S2), "SQ") = 1 Then
                                PinPnt(PntCnt - 1).ftype = 3
                                Call NumCnv(Unit, DblTmp, StrSep(S2, " ", 4))
                                PinPnt(PntCnt - 1).w = DblTmp
                                PinPnt(PntCnt - 1).h = PinPnt(PntCnt - 1).w
                            Else
                                ' Any other line is appended to ROMtext. If the pin has no shape
                                ' yet (ftype 0), it becomes type 4 and w holds the ROMtext index
                                ' of its first such line. For example, if ROMcnt is 5, w is 5 and
                                ' that pin's lines occupy index 5 onward until the next pin.
                                If PinPnt(PntCnt - 1).ftype = 0 Then
                                    PinPnt(PntCnt - 1).ftype = 4
                                    PinPnt(PntCnt - 1).w = ROMcnt
                                End If
                                If ROMcnt >= ROMmax Then
                                    ROMmax += 100
                                    ReDim Preserve ROMtext(ROMmax)
                                End If
                                ROMtext(ROMcnt) = S2
                                ROMcnt += 1
                            End If
                        Else
                            If BodyCnt >= BodyMax Then
                                BodyMax += 100
                                ReDim Preserve BodyData(BodyMax)
                            End If
                            BodyData(BodyCnt) = S2
                            BodyCnt += 1
                        End If
                    End If
                    Call PgsSGet(2, S2.Length, 0) 'Progress
                End If
            End If
        Loop
        ' Progress is set to 2000 after the loop and to 3000 after the final registration.
        PGsV = 2000 : Call PgsSGet(3, 0, 0) 'Progress
        ' The last package has no following PKG line, so it is flushed here, provided at least one
        ' package passed the component condition.
        If PckCnt > 0 Then
            '----------------------------------------Pad Name’èŽæ“¾
            If PkgReg(STmp, PinPnt, PntCnt, BodyData, BodyCnt, ROMtext, ROMcnt) < 0 Then GoTo ErrJmp
            ' The package buffers are released once they are handed over; the results remain in
            ' the shared tables.
            BodyData = Nothing : PinPnt = Nothing
        End If
        PGsV += 1000 : Call PgsSGet(3, 0, 0) 'Progress
        SR.Close()          '˜A‰ïŒˆ

        SR.Dispose()
        ' Unit is restored so that units read from this file do not carry over to later reads.
        Unit = MagFact
        Return 0
' On the missing-file path SR is still Nothing and Unit has not been changed yet, so only the
' buffers are cleared.
ErrJmp:
        If SR IsNot Nothing Then
            SR.Close()
            Unit = MagFact
        End If
        BodyData = Nothing : PinPnt = Nothing
        Return -1
    End Function

    ''' <summary>
    ''' Parses a netlist into NetData and PointData, using element 0 of each array as its count, so
    ''' entries start at index 1. Returns 1 if the file does not exist, 0 when all lines are read,
    ''' and -1 on any runtime error such as a non-numeric field.
    ''' </summary>
    Private Function NetlistRead(ByVal FName As String) As Integer
        On Error GoTo ErrJmp
        If System.IO.File.Exists(FName) = False Then Return 1

        Dim Tstr, S1 As String
        Dim NNo, FreeCnt, PosCnt As Integer
        Dim PosX As Single
        ' Unit is not reset here, so values are read as inches (Unit 0) or millimetres according
        ' to the caller's setting, unless a UNITS line names MM.
        Dim MagFact As Integer = Unit
        '-------------------Net Data Read
        FreeCnt = 100 : ReDim NetData(FreeCnt)          'Net»±¯Ä’è‹`
        NetData(0).ID = 0
        PosCnt = 100 : ReDim PointData(PosCnt)          'Net»±¯Ä’è‹`
        PointData(0).ID = 0
        ' The progress total is the file size, advanced for each non-empty line by its length.
        Call PgsSGet(1, Common.FileUtility.GetFileSize(FName, -1), 0)

        Dim SR As New System.IO.StreamReader(FName)
        Do Until (SR.EndOfStream)
            Tstr = Trim(SR.ReadLine())
            If Tstr.Length > 0 Then
                Call PgsSGet(2, Tstr.Length, 0) 'Progress
                ' Lines starting with # or H are skipped, $ starts a net, a line containing UNITS
                ' sets the unit, and every other line is a point.
                If InStr(Tstr, "#") = 1 Then              'Comment
                ElseIf InStr(Tstr, "H") = 1 Then        'Comment
                ElseIf InStr(Tstr, "$") = 1 Then
                    NetData(0).ID += 1
                    ' The count in element 0 is also the index of the new entry, so the array
                    ' grows once the count exceeds the last index.
                    If NetData(0).ID > FreeCnt Then
                        FreeCnt += 100
                        ReDim Preserve NetData(FreeCnt)
                    End If
                    ' For "$12 VCC" the first space is at 4, so Mid takes "12 " from position 2,
                    ' which is trimmed to ID 12; the name is everything after the space, "VCC".
                    NNo = InStr(Tstr, " ")
                    NetData(NetData(0).ID).ID = CInt(Trim(Mid(Tstr, 2, NNo - 1)))
                    NetData(NetData(0).ID).Name = Mid(Tstr, NNo + 1, Tstr.Length)
                Else
                    If InStr(Trim(UCase(Tstr)), "UNITS") > 0 Then                    'UNIT Type
                        S1 = StrSep(Tstr, "=", 2)
                        ' Only MM changes Unit; any other value leaves the caller's unit in place.
                        If UCase(S1) = "MM" Then                ' mm=1 inch=0
                            Unit = 1
                        End If
                    Else
                        PointData(0).ID += 1
                        If PointData(0).ID > PosCnt Then
                            PosCnt += 100
                            ReDim Preserve PointData(PosCnt)
                        End If

                        PointData(PointData(0).ID).ID = CInt(StrSep(Tstr, " ", 1))  'Temp NO
                        PosX = CSng(StrSep(Tstr, " ", 2))               'Temp Size
                        ' A raw size within 0.0001 of 0.002, compared before any scaling, is
                        ' stored as -1; other sizes are converted like the coordinates. For
                        ' example, "5 0.002 1.0 2.0 T" with Unit 0 gives ID 5, Size -1, X 25.4, Y
                        ' 50.8 and Side 0.
                        If Math.Abs(PosX - 0.002) > 0.0001 Then
                            If Unit <> 0 Then
                                PointData(PointData(0).ID).Size = PosX
                            Else
                                PointData(PointData(0).ID).Size = PosX * 25.4
                            End If
                        Else
                            PointData(PointData(0).ID).Size = -1
                        End If
                        PosX = CSng(StrSep(Tstr, " ", 3))               'XÀ•W
                        If Unit <> 0 Then
                            PointData(PointData(0).ID).X = PosX
                        Else
                            PointData(PointData(0).ID).X = PosX * 25.4
                        End If
                        PosX = CSng(StrSep(Tstr, " ", 4))               'YÀ•W
                        If Unit <> 0 Then
                            PointData(PointData(0).ID).Y = PosX
                        Else
                            PointData(PointData(0).ID).Y = PosX * 25.4
                        End If

                        S1 = StrSep(Tstr, " ", 5)
                        ' Any side letter other than T, D or B, including an empty field, maps to
                        ' 3.
                        Select Case S1
                            Case "T"
                                PointData(PointData(0).ID).Side = 0     'TOP
                            Case "D"
                                PointData(PointData(0).ID).Side = 1     'DUAL
                            Case "B"
                                PointData(PointData(0).ID).Side = 2     'BOT
                            Case Else
                                PointData(PointData(0).ID).Side = 3     'CMP?
                        End Select

                        If PointData(PointData(0).ID).Size = 0 Then
                            S1 = StrSep(Tstr, " ", 8)
                        Else
                            S1 = StrSep(Tstr, " ", 6)
                        End If
                        ' Every point read from this file gets Kind 0.
                        PointData(PointData(0).ID).Kind = 0
                    End If
                End If
            End If
        Loop
        ' Closing here and restoring Unit keeps an MM line in this file from affecting later
        ' reads.
        SR.Close() '˜A‰ïŒˆ
        SR.Dispose()
        Unit = MagFact
        Return 0

ErrJmp:
        ' On error the reader is closed if it was opened, the caller's Unit is restored and -1 is
        ' returned. Nets and points already stored stay in the arrays, together with their counts.
        If SR IsNot Nothing Then SR.Close()
        Unit = MagFact
        Return -1
    End Function

End Class
