' Loads component and pin placement records from an ODB++ "components" file into the form's
' arrays, and builds aperture macro text for several ODB++ standard symbols. ComponentsRead
' chooses the first or second set of arrays from the folder name. It then parses CMP, TOP, PRP and
' @ lines in file order, so each pin or property line attaches to the most recent component. Each
' Cst shape routine clears the shared state (capcnt, capmax, macrostr, captbl) and feeds values
' through CapReg, which appends each value to the numeric table and to the macro text. The text
' follows the layout of Gerber aperture macro primitives: 4 for an outline and 1 for a circle,
' each with an exposure flag (1 dark, 0 clear) and ending in "*"; the result stays in those fields
' until the next shape routine clears them.
Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports Common.DefWin32
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form


    '***	 部品デ−タファイル(components)	の読込処理ル−チン		*
    Private Function ComponentsRead(ByVal FName As String) As Integer
        ' Returns 0 both on success and when the folder or its "components" file is missing, and
        ' -1 only when a runtime error reaches ErrExit. CmpWk and TopWk are work records, filled
        ' field by field for each line and then stored into the arrays.
        Dim CmpWk As New CmpSet
        Dim TopWk As New TopSet
        Dim sFName As String
        Dim CmpDMax, TopDMax As Integer

        ' Any error jumps to ErrExit, which closes the stream and returns -1; records already
        ' stored stay in the arrays.
        On Error GoTo ErrExit
        Dim i, j, k, q, w As Integer
        Dim s, v, tmp, word, mnt, prp1, prp2 As String
        Dim num As Single
        Dim bFile2 As Integer
        ' Stays -1 until an "@... .comp_height" line sets it, and while it is negative the
        ' property list after ";" on CMP lines is not searched for a height.
        Dim comp_hgt_no As Integer  'component height number read from FileList
        Dim comp_hgt As Integer

        ComponentsRead = 0

        If System.IO.Directory.Exists(FName) = False Then
            Exit Function
        End If
        sFName = FName + "\" + "components"
        If System.IO.File.Exists(sFName) = False Then
            Exit Function
        End If

        CmpWk.init()

        ' Unit is saved here and written back only on the normal exit; the error path returns
        ' without restoring it.
        k = Unit

        ' The test looks only at the last folder name of FName, so "top" anywhere in it, in any
        ' case, sends the data to CmpData/TopData. Everything else goes to CmpData2/TopData2.
        If InStr(UCase(System.IO.Path.GetFileName(FName.TrimEnd("\"c, "/"c))), "TOP") > 0 Then
            bFile2 = 0
        Else
            bFile2 = 1
        End If

        ' Each array starts with 101 slots and grows by 100 at a time. Slot 0 is a header, holding
        ' the component count in CmpData(0).ID and the pin count in TopData(0).PinNo, so records
        ' begin at index 1.
        CmpDMax = 100
        TopDMax = 100
        w = 0
        q = 0
        If bFile2 = 0 Then
            ReDim CmpData(CmpDMax)
            ReDim TopData(TopDMax)
        Else
            ReDim CmpData2(CmpDMax)
            ReDim TopData2(TopDMax)
        End If

        j = 0
        comp_hgt_no = -1  'invalid value

        'Open components FILE READ!!
        PgsSGet(1, Common.FileUtility.GetFileSize(sFName, -1), 0)
        Dim hReadStream As IO.StreamReader
        hReadStream = New System.IO.StreamReader(sFName)

        Do While Not hReadStream.EndOfStream
            tmp = Trim(hReadStream.ReadLine)
            If tmp.Length > 0 Then
                ' Blank lines and lines starting with # are skipped entirely.
                If InStr(tmp, "#") <> 1 Then
                    'if input line first letter == '@'
                    If InStr(tmp, "@") = 1 Then
                        ' A line whose second space-separated field is ".comp_height" makes the
                        ' number after "@" in its first field the property index for component
                        ' heights, e.g. "@5 .comp_height" selects index 5.
                        v = " "
                        word = StrSep(tmp, v, 2)
                        If LCase(word) = ".comp_height" Then
                            v = " "
                            word = StrSep(tmp, v, 1)
                            v = "@"
                            comp_hgt_no = StrSep(word, v, 2)
                        End If
                        'cmp info
                    ElseIf InStr(UCase(tmp), "CMP") = 1 Then
                        ' CMP fields split on spaces: 2 package id, 3 x, 4 y, 5 rotation, 6 mirror
                        ' flag, 7 reference, 8 part name, then an optional ";" property list. ID
                        ' is the zero-based running count, so the record stored at index w carries
                        ' ID w-1.
                        CmpWk.ID = j
                        v = " "
                        CmpWk.PkgID = StrSep(tmp, v, 2)

                        v = " "               'x
                        num = StrSep(tmp, v, 3)
                        ' When Unit is not 1, the value is treated as inches and multiplied by
                        ' 25.4, e.g. 1.5 becomes 38.1; Unit 1 keeps the file value.
                        If (Unit = 1) Then
                            CmpWk.X = num
                        Else
                            CmpWk.X = CSng(num * 25.4)
                        End If
                        v = " "               'y
                        num = StrSep(tmp, v, 4)
                        If (Unit = 1) Then
                            CmpWk.Y = num
                        Else
                            CmpWk.Y = CSng(num * 25.4)
                        End If
                        v = " "
                        ' Rotation is stored as 360 minus the file angle, e.g. 90 becomes 270. The
                        ' second array set reverses this before storing.
                        CmpWk.Ang = 360 - CSng(StrSep(tmp, v, 5))                 'rotation
                        v = " "               'mirror flag
                        ' Only "N" clears the mirror flag; any other text, including an empty
                        ' field, sets Mr to 1.
                        If StrSep(tmp, v, 6) = "N" Then
                            CmpWk.Mr = 0
                        Else
                            CmpWk.Mr = 1
                        End If
                        v = " "
                        mnt = StrSep(tmp, v, 7)          'reference
                        CutReference(mnt)            'refernce remvoe 
                        CmpWk.Name = mnt


                        v = " "
                        s = StrSep(tmp, v, 8)           '部品名
                        ' An empty part-name field leaves PN as whatever CmpWk held from the
                        ' previous component.
                        If s <> "" Then CmpWk.PN = s

                        CmpWk.Hgt = 0
                        ' The text after the first ";" is a comma list of index=value pairs. For
                        ' example, with comp_hgt_no 5 and ";0=1,5=0.2", Hgt becomes 0.2, or 0.2 x
                        ' 25.4 when Unit is not 1. The loop stops at the first empty item or at
                        ' the match. A non-numeric index makes CInt raise an error, which goes to
                        ' ErrExit. tmp is overwritten here, so the rest of this pass sees only the
                        ' property text.
                        If (comp_hgt_no >= 0) And (InStr(tmp, ";") > 0) Then
                            i = 1
                            v = ";"
                            tmp = StrSep(tmp, v, 2)
                            Do
                                v = ","
                                mnt = StrSep(tmp, v, i)
                                If mnt.Length = 0 Then Exit Do
                                v = "="
                                prp1 = StrSep(mnt, v, 1)
                                If prp1.Length > 0 Then
                                    If CInt(prp1) = comp_hgt_no Then
                                        v = "="
                                        num = StrSep(mnt, v, 2)
                                        If Unit = 1 Then
                                            CmpWk.Hgt = num
                                        Else
                                            CmpWk.Hgt = CSng(num * 25.4)
                                        End If

                                        Exit Do
                                    End If
                                End If
                                i = i + 1
                            Loop
                        End If

                        ' w and j advance together; only w indexes the array, and the total is
                        ' kept in the header slot.
                        w = w + 1
                        j = j + 1
                        If bFile2 = 0 Then
                            If w > CmpDMax Then
                                CmpDMax = CmpDMax + 100
                                ReDim Preserve CmpData(CmpDMax)
                            End If
                            CmpData(w) = CmpWk

                            CmpData(0).ID = w
                        Else
                            ' Flipping the angle again means CmpData2 keeps the rotation exactly
                            ' as written in the file.
                            CmpWk.Ang = 360 - CmpWk.Ang
                            If w > CmpDMax Then
                                CmpDMax = CmpDMax + 100
                                ReDim Preserve CmpData2(CmpDMax)
                            End If
                            CmpData2(w) = CmpWk

                            CmpData2(0).ID = w
                        End If
                        'top info
                    ElseIf InStr(UCase(tmp), "TOP") = 1 Then
                        ' TOP fields: 2 pin number, 3 x, 4 y, 5 rotation, 6 mirror flag, 7 net
                        ' name, 9 toe name; field 8 is not read. The pin is tied to the latest CMP
                        ' line through CmpID = j-1, which is that component's ID; a TOP line
                        ' before any CMP line gets -1.
                        v = " "
                        TopWk.PinNo = StrSep(tmp, v, 2)
                        TopWk.CmpID = j - 1
                        v = " "               'x
                        num = StrSep(tmp, v, 3)
                        If (Unit = 1) Then
                            TopWk.X = num
                        Else
                            TopWk.X = CSng(num * 25.4)
                        End If
                        v = " "               'y
                        num = StrSep(tmp, v, 4)
                        If Unit = 1 Then
                            TopWk.Y = num
                        Else
                            TopWk.Y = CSng(num * 25.4)
                        End If
                        TopWk.Ang = 360 - CSng(StrSep(tmp, v, 5))                      'rotation
                        v = " "               'mirror flag
                        If StrSep(tmp, v, 6) = "N" Then
                            TopWk.Mr = 0
                        Else
                            TopWk.Mr = 1
                        End If
                        v = " "
                        mnt = StrSep(tmp, v, 7)  'net name
                        ' NetData must already be loaded, because nets are matched by exact name
                        ' with a linear search. When no name matches, NetID keeps the value TopWk
                        ' held from the previous pin.
                        For i = 1 To NetData(0).ID
                            If NetData(i).Name = mnt Then
                                TopWk.NetID = NetData(i).ID
                                Exit For
                            End If
                        Next i
                        v = " "
                        s = StrSep(tmp, v, 9)           'toe_name

                        TopWk.ToeName = s

                        ' q tracks the same count as the header's PinNo and is the index where
                        ' this pin is stored.
                        q = q + 1
                        If bFile2 = 0 Then
                            TopData(0).PinNo = TopData(0).PinNo + 1
                            If TopData(0).PinNo > TopDMax Then
                                TopDMax = TopDMax + 100
                                ReDim Preserve TopData(TopDMax)
                            End If
                            TopData(q) = TopWk
                        Else
                            TopData2(0).PinNo = TopData2(0).PinNo + 1
                            If TopData2(0).PinNo > TopDMax Then
                                TopDMax = TopDMax + 100
                                ReDim Preserve TopData2(TopDMax)
                            End If
                            TopData2(q) = TopWk
                        End If
                    ElseIf InStr(UCase(tmp), "PRP") = 1 Then
                        ' PRP fields are 2 property name and 3 value. Only "compareatopheight" is
                        ' used, and it sets the latest component's Hgt only while Hgt is still 0,
                        ' so a height from the comp_height list takes precedence. Before any CMP
                        ' line, w is 0 and the header slot is written.
                        v = " "
                        prp1 = StrSep(tmp, v, 2)                              ' word of parameter
                        v = " "
                        prp2 = StrSep(tmp, v, 3)                              ' data part of parameter

                        Select Case prp1.ToLower
                            Case "compareatopheight"
                                If bFile2 = 0 Then
                                    If (CmpData(w).Hgt = 0) Then
                                        ' Everything except digits and dots is stripped, e.g.
                                        ' "0.35mm" gives 0.35, with no unit conversion. A failed
                                        ' parse leaves Hgt at 0.
                                        Single.TryParse(Regex.Replace(prp2, "[^0-9.]", ""), CmpData(w).Hgt)
                                    End If
                                Else
                                    If (CmpData2(w).Hgt = 0) Then
                                        Single.TryParse(Regex.Replace(prp2, "[^0-9.]", ""), CmpData2(w).Hgt)
                                    End If
                                End If
                        End Select

                    Else
                        ' Any other record type is ignored.
                        s = tmp
                    End If
                    PgsSGet(2, tmp.Length, 0)
                End If
            End If
        Loop
        'cr close
        hReadStream.Close()
        hReadStream.Dispose()

        Unit = k
        Exit Function

ErrExit:
        ' Err.Number 0 means no real error, so execution resumes at the next statement; otherwise
        ' the stream is closed and -1 is returned.
        If Err.Number = 0 Then
            Resume Next
        End If
        If hReadStream IsNot Nothing Then hReadStream.Close()
        ComponentsRead = -1
    End Function

    ''' <summary>
    ''' Appends one value to the macro under construction, both as a number in captbl and as text in
    ''' macrostr. term 0 writes ",value"; 2 writes the value with no comma, which starts a
    ''' primitive; -1 stores the number only; 1 writes "*" only and stores nothing, closing a
    ''' primitive. Text keeps up to three decimals, e.g. 4 gives "4" and -0.5 gives "-0.5".
    ''' </summary>
    Private Function CapReg(ByVal value As Single, Optional ByVal term As Integer = 0) As Integer

        If (term = 1) Then
            macrostr = macrostr + "*"

        Else
            ' Every shape routine resets capmax to 0, so its first call here always grows the
            ' table to 101 slots.
            If (capcnt >= capmax) Then
                capmax = capmax + 100
                ReDim Preserve captbl(capmax)
            End If
            captbl(capcnt) = value
            capcnt = capcnt + 1

            If (term <> -1) Then
                If (term <> 2) Then
                    macrostr = macrostr + ","
                End If

                macrostr = macrostr + Format(value, "####0.###")
            End If
        End If
    End Function

    ' RECT(ODB++ standard)
    Private Sub CstRect(ByVal ArgStr As String)
        ' Builds an outline for a rectangle centred on the origin, with width from field 1 and
        ' height from field 2. Corners listed in field 4 (all four when field 4 is empty) are cut
        ' by a straight edge of size field 3. ArgStr is split on "x", field 3 loses its first
        ' character, and every size goes through NumCnv and is then divided by 1000.
        Dim i As Integer, num As Integer
        Dim oph As Double, opw As Double
        Dim strx As String
        Dim sel(4) As Byte
        Dim x1, y1, r As Double
        Dim xo, yo As Double

        ' Reset the shared macro state so the table and text hold only this shape.
        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim ks As Short

        ks = Unit
        Dim tmp As String
        Dim rtn As Integer
        tmp = "x"
        rtn = 1
        Dim word As String
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, opw, word)
        opw = opw / 1000

        ks = Unit
        tmp = "x"
        rtn = 2
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, oph, word)
        oph = oph / 1000

        tmp = "x"
        rtn = 3
        strx = StrSep(ArgStr, tmp, rtn)
        ks = Unit
        NumCnv(ks, r, Microsoft.VisualBasic.Right(strx, strx.Length - 1))
        r = r / 1000

        tmp = "x"
        rtn = 4
        strx = StrSep(ArgStr, tmp, rtn)

        If strx.Length > 0 Then
            For i = 1 To 4
                sel(i) = 0
                ' Corner digits are found with InStr, so "13" and "31" select the same corners and
                ' repeated digits count once.
                If InStr(strx, i) > 0 Then
                    sel(i) = 1
                End If
            Next
        Else
            For i = 1 To 4
                sel(i) = 1
            Next
        End If

        ' Header "4,1,n" means an outline primitive, dark exposure, with n vertices.
        CapReg(4, 2)
        CapReg(1)

        'count point
        num = 0
        For i = 1 To 4
            num = num + 1
            If sel(i) = 1 Then
                num = num + 1
            End If
        Next

        CapReg(num)

        ' Corners run counter-clockwise from upper right: 1 (+,+), 2 (-,+), 3 (-,-), 4 (+,-). A
        ' cut corner emits two points r back along each side. For example, width 2, height 1 and r
        ' 0.2 at corner 1 give (1, 0.3) then (0.8, 0.5). xo and yo keep the first emitted point so
        ' the outline can be closed.
        For i = 1 To 4
            If (i = 1) Or (i = 4) Then
                x1 = ((opw / 2))
            Else
                x1 = ((-opw / 2))
            End If
            If (i = 1) Or (i = 2) Then
                y1 = ((oph / 2))
            Else
                y1 = ((-oph / 2))
            End If

            If sel(i) = 1 Then
                If (i = 1) Then
                    CapReg(CSng(x1))
                    xo = x1
                    CapReg(CSng(y1 - r))
                    yo = y1 - r
                    CapReg(CSng((x1) - r))
                    CapReg(CSng((y1)))
                ElseIf (i = 2) Then
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 - r)))
                ElseIf (i = 3) Then
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                Else
                    CapReg(CSng((x1 - r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                End If
            Else
                CapReg(CSng(x1))


                CapReg(CSng(y1))
                If (i = 1) Then
                    xo = x1
                    yo = y1
                End If
            End If
        Next i

        ' Repeating the start point closes the outline. Rotation 0 and "*" then end the primitive.
        CapReg(CSng(xo))
        CapReg(CSng(yo))
        CapReg(0)
        CapReg(0, 1)

        If InStr(ArgStr, "xr") > 0 And ((0) <> 0) Then
            For i = 1 To 4
                If sel(i) <> 0 Then
                    CapReg(1, 2)
                    CapReg(1)
                    CapReg(CSng(((r)) * 2))

                    If (i = 1) Or (i = 4) Then
                        x1 = ((opw) / 2 - (r))
                    Else
                        x1 = ((r) - (opw) / 2)
                    End If
                    If (i = 1) Or (i = 2) Then
                        y1 = ((oph) / 2 - (r))
                    Else
                        y1 = ((r) - (oph) / 2)
                    End If
                    CapReg(CSng(x1))
                    CapReg(CSng(y1))


                    CapReg(0, 1)

                End If
            Next
        End If

        ' -1 marks the end of captbl without adding text to the macro.
        CapReg(-1, -1)
    End Sub

    ' CIRCLE(ODB++ standard)
    Private Sub CstDi(ByVal ArgStr As String)
        ' Builds a four-vertex outline shaped as a diamond. Its x extent w1 comes from field 1 and
        ' its y extent offd from field 2, each converted by NumCnv and divided by 1000. For
        ' example, w1 0.04 and offd 0.02 give (0, 0.01), (-0.02, 0), (0, -0.01), (0.02, 0), then
        ' (0, 0.01) again.
        Dim ks As Short
        Dim offd As Single, offw As Single, xoff1 As Single, yoff1 As Single
        Dim w1 As Single
        Dim tmp As String
        Dim rtn As Integer

        Dim ws1 As Double, ws2 As Double


        capcnt = 0
        capmax = 0
        macrostr = ""

        ks = Unit

        ' NumCnv fills Double variables, so each size passes through ws1 or ws2 before being
        ' copied into its Single.
        ws1 = w1
        tmp = "x"
        rtn = 1
        Dim word As String
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, ws1, word)
        w1 = ws1


        w1 = w1 / 1000

        ks = Unit
        ws2 = offd

        tmp = "x"
        rtn = 2

        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, ws2, word)
        offd = ws2

        offd = offd / 1000


        CapReg(4, 2)
        CapReg(1)
        CapReg(4)
        ' After "4,1,4", this 0 is the first vertex's x coordinate, not a rotation.
        CapReg(0)

        CapReg(offd / 2)
        CapReg(-w1 / 2)

        CapReg(0)
        CapReg(0)

        CapReg(-offd / 2)
        CapReg(+w1 / 2)

        CapReg(0)
        CapReg(0)

        CapReg(offd / 2)
        CapReg(0)

        ' The last 0 before "*" is the rotation.
        CapReg(0, 1)

        CapReg(-1, -1)
    End Sub

    'OCTAGON(ODB++ standard)
    Private Sub CstOct(ByVal ArgStr As String)
        ' Builds an eight-vertex octagon centred on the origin, with x extent from field 1, y
        ' extent from field 2 and corner cut offh from field 3, all divided by 1000 after NumCnv.
        ' Vertices run counter-clockwise starting on the right side. For example, 0.06, 0.06 and
        ' cut 0.01 start with (0.03, 0.02), (0.02, 0.03), (-0.02, 0.03), (-0.03, 0.02).
        Dim ks As Short
        Dim offd As Double, offw As Single, offh As Double, xoff1 As Single, yoff1 As Single
        Dim w1 As Double
        Dim tmp As String
        Dim rtn As Integer


        Dim ws1 As Double, ws2 As Double, ws3 As Double


        capcnt = 0
        capmax = 0
        macrostr = ""

        ks = Unit

        ws1 = offd
        tmp = "x"
        rtn = 1
        Dim word As String
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, ws1, word)
        offd = ws1

        offd = offd / 1000

        ks = Unit
        ws2 = w1

        tmp = "x"
        rtn = 2

        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, ws2, word)
        w1 = ws2
        w1 = w1 / 1000


        ks = Unit
        ws3 = offh
        tmp = "x"
        rtn = 3
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, ws3, word)
        offh = ws3
        offh = offh / 1000


        CapReg(4, 2)
        CapReg(1)
        CapReg(8)

        CapReg(offd / 2)
        CapReg(w1 / 2 - offh)
        CapReg(offd / 2 - offh)
        CapReg(w1 / 2)

        CapReg(offh - offd / 2)
        CapReg(w1 / 2)
        CapReg(-offd / 2)
        CapReg(w1 / 2 - offh)

        CapReg(-offd / 2)
        CapReg(offh - w1 / 2)
        CapReg(offh - offd / 2)
        CapReg(-w1 / 2)

        CapReg(offd / 2 - offh)
        CapReg(-w1 / 2)
        CapReg(offd / 2)
        CapReg(offh - w1 / 2)

        ' The first vertex is repeated to close the outline, followed by rotation 0.
        CapReg(offd / 2)
        CapReg(w1 / 2 - offh)

        CapReg(0)
        CapReg(0, 1)
        CapReg(-1, -1)

    End Sub

    ' DONUT_S(ODB++ standard)
    Private Sub CstDonut_s(ByVal ArgStr As String)
        ' Square ring: field 1 is the outer size, field 2 the inner size, field 3 the corner size
        ' with its first character dropped, and field 4 the corners. A dark outer square with the
        ' selected corners cut is drawn first. Dark circles of diameter 2r then fill the cut
        ' corners back round, each centred r in from its corner so that it touches both cut
        ' points. The inner square and its circles follow with clear exposure, so the hole is
        ' removed only after the solid is drawn.
        Dim i As Integer, num As Integer
        Dim oph As Double, opw As Double
        Dim strx As String
        Dim sel(4) As Byte
        Dim x1, y1, r As Double
        Dim xo, yo As Double
        Dim ks As Short

        capcnt = 0
        capmax = 0
        macrostr = ""

        ks = Unit
        Dim word As String
        Dim tmp As String
        Dim rtn As Integer

        tmp = "x"
        rtn = 1
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, oph, word)
        oph = ((oph) / 1000)

        ks = Unit
        tmp = "x"

        rtn = 2
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, opw, word)
        opw = ((opw) / 1000)

        tmp = "x"
        rtn = 3
        strx = StrSep(ArgStr, tmp, rtn)
        ks = Unit
        NumCnv(ks, r, Microsoft.VisualBasic.Right(strx, strx.Length - 1))
        r = ((r) / 1000)


        tmp = "x"
        rtn = 4
        strx = StrSep(ArgStr, tmp, rtn)


        If strx.Length() > 0 Then
            For i = 1 To 4
                sel(i) = 0
                If InStr(strx, i) > 0 Then
                    sel(i) = 1
                End If
            Next
        Else
            For i = 1 To 4
                sel(i) = 1
            Next
        End If

        CapReg(4, 2)
        CapReg(1)

        'count point
        num = 0
        For i = 1 To 4
            num = num + 1
            If sel(i) = 1 Then
                num = num + 1
            End If
        Next

        CapReg(num)

        ' oph sets both axes, so the outer outline is always square.
        For i = 1 To 4
            If (i = 1) Or (i = 4) Then
                x1 = ((oph / 2))
            Else
                x1 = ((-oph / 2))
            End If
            If (i = 1) Or (i = 2) Then
                y1 = ((oph / 2))
            Else
                y1 = ((-oph / 2))
            End If

            If sel(i) = 1 Then
                If (i = 1) Then
                    CapReg(CSng(x1))
                    xo = x1
                    CapReg(CSng(y1 - r))
                    yo = y1 - r
                    CapReg(CSng((x1) - r))
                    CapReg(CSng((y1)))
                ElseIf (i = 2) Then
                    CapReg(CSng((x1) + r))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 - r)))
                ElseIf (i = 3) Then
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                    CapReg(CSng((x1) + r))
                    CapReg(CSng((y1)))
                Else
                    CapReg(CSng((x1 - r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                End If
            Else
                CapReg(CSng(x1))

                CapReg(CSng(y1))
                If (i = 1) Then
                    xo = x1
                    yo = y1
                End If
            End If
        Next i

        CapReg(CSng(xo))
        CapReg(CSng(yo))
        CapReg(0)
        CapReg(0, 1)

        ' Each selected corner gets a separate circle primitive "1,1,2r,x,y". For example, oph 2
        ' and r 0.5 place corner 1's circle at (0.5, 0.5).
        For i = 1 To 4
            If sel(i) <> 0 Then
                CapReg(1, 2)
                CapReg(1)
                CapReg(CSng(((r)) * 2))

                If (i = 1) Or (i = 4) Then
                    x1 = ((oph) / 2 - (r))
                Else
                    x1 = ((r) - (oph) / 2)
                End If
                If (i = 1) Or (i = 2) Then
                    y1 = ((oph) / 2 - (r))
                Else
                    y1 = ((r) - (oph) / 2)
                End If
                CapReg(CSng(x1))

                CapReg(CSng(y1))


                CapReg(0, 1)
            End If
        Next

        ' The inner corner size is r less half the outer-minus-inner difference, e.g. r 0.5, outer
        ' 2, inner 1.6 gives 0.3.
        r = r - ((oph) - (opw)) / 2


        ' The hole is built the same way with opw and the reduced r, but with exposure 0 so it
        ' clears. When r was no larger than the wall width, r is now 0 or less, which gives zero
        ' or negative cut sizes and circle diameters.
        CapReg(4, 2)
        CapReg(0)

        'count point
        num = 0
        For i = 1 To 4
            num = num + 1
            If sel(i) = 1 Then
                num = num + 1
            End If
        Next

        CapReg(num)

        For i = 1 To 4
            If (i = 1) Or (i = 4) Then
                x1 = ((opw / 2))
            Else
                x1 = ((-opw / 2))
            End If
            If (i = 1) Or (i = 2) Then
                y1 = ((opw / 2))
            Else
                y1 = ((-opw / 2))
            End If

            If sel(i) = 1 Then
                If (i = 1) Then
                    CapReg(CSng(x1))
                    xo = x1
                    CapReg(CSng(y1 - r))
                    yo = y1 - r
                    CapReg(CSng((x1) - r))
                    CapReg(CSng((y1)))
                ElseIf (i = 2) Then
                    CapReg(CSng((x1) + r))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 - r)))
                ElseIf (i = 3) Then
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                    CapReg(CSng((x1) + r))
                    CapReg(CSng((y1)))
                Else
                    CapReg(CSng((x1 - r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                End If
            Else
                CapReg(CSng(x1))

                CapReg(CSng(y1))
                If (i = 1) Then
                    xo = x1
                    yo = y1
                End If
            End If
        Next i

        CapReg(CSng(xo))
        CapReg(CSng(yo))
        CapReg(0)
        CapReg(0, 1)

        ' Clear circles round off the hole's corners using the reduced r.
        For i = 1 To 4
            If sel(i) <> 0 Then
                CapReg(1, 2)
                CapReg(0)
                CapReg(CSng(((r)) * 2))

                If (i = 1) Or (i = 4) Then
                    x1 = ((opw) / 2 - (r))
                Else
                    x1 = (((r) - (opw) / 2))
                End If
                If (i = 1) Or (i = 2) Then
                    y1 = ((opw) / 2 - (r))
                Else
                    y1 = ((r) - (opw) / 2)
                End If
                CapReg(CSng(x1))
                CapReg(CSng(y1))
                CapReg(0, 1)
            End If
        Next

        CapReg(-1, -1)
    End Sub

    ' DONUT_R_C(ODB++ standard)
    Private Sub CstDonut_rc(ByVal ArgStr As String)
        ' Rectangular ring: field 1 is the outer x size oph, field 2 the outer y size opw, field 3
        ' the ring width r2, field 4 the corner size r with its first character dropped, and field
        ' 5 the corners. A dark outer outline is drawn first. A hole inset by r2 on every side,
        ' with corner size r - r2, is then cleared.
        Dim i As Integer, num As Integer
        Dim oph As Double, opw As Double
        Dim strx As String
        Dim sel(4) As Byte
        Dim x1, y1, r As Double
        Dim xo, yo As Double
        Dim ks As Short

        capcnt = 0
        capmax = 0
        macrostr = ""

        Dim r2 As Double


        ks = Unit
        Dim word As String
        Dim tmp As String
        Dim rtn As Integer

        tmp = "x"
        rtn = 1
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, oph, word)

        oph = ((oph) / 1000)

        ks = Unit
        tmp = "x"

        rtn = 2
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, opw, word)

        opw = ((opw) / 1000)

        ks = Unit

        tmp = "x"
        rtn = 3
        word = StrSep(ArgStr, tmp, rtn)
        NumCnv(ks, r2, word)

        r2 = ((r2) / 1000)

        tmp = "x"
        rtn = 4
        strx = StrSep(ArgStr, tmp, rtn)
        ks = Unit
        NumCnv(ks, r, Microsoft.VisualBasic.Right(strx, strx.Length - 1))

        r = ((r) / 1000)

        tmp = "x"
        rtn = 5
        strx = StrSep(ArgStr, tmp, rtn)

        If strx.Length > 0 Then
            For i = 1 To 4
                sel(i) = 0
                If InStr(strx, i) > 0 Then
                    sel(i) = 1
                End If
            Next
        Else
            For i = 1 To 4
                sel(i) = 1
            Next
        End If



        CapReg(4, 2)
        CapReg(1)

        'count point
        num = 0
        For i = 1 To 4
            num = num + 1
            If sel(i) = 1 Then
                num = num + 1
            End If
        Next

        CapReg(num)

        For i = 1 To 4
            If (i = 1) Or (i = 4) Then
                x1 = ((oph / 2))
            Else
                x1 = ((-oph / 2))
            End If
            If (i = 1) Or (i = 2) Then
                y1 = ((opw / 2))
            Else
                y1 = ((-opw / 2))
            End If

            If sel(i) = 1 Then
                If (i = 1) Then
                    CapReg(CSng(x1))
                    xo = x1
                    CapReg(CSng(y1 - r))
                    yo = y1 - r
                    CapReg(CSng((x1) - r))
                    CapReg(CSng((y1)))
                ElseIf (i = 2) Then
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 - r)))
                ElseIf (i = 3) Then
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                Else
                    CapReg(CSng((x1 - r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                End If
            Else
                CapReg(CSng(x1))

                CapReg(CSng(y1))
                If (i = 1) Then
                    xo = x1
                    yo = y1
                End If
            End If
        Next i

        CapReg(CSng(xo))
        CapReg(CSng(yo))
        CapReg(0)
        CapReg(0, 1)

        ' Dark rounding circles are added at the outer corners only when ArgStr contains "xr";
        ' otherwise the outer corners stay as straight cuts. The clear circles for the hole below
        ' are emitted for the selected corners in either case.
        If InStr(ArgStr, "xr") > 0 Then
            For i = 1 To 4
                If sel(i) <> 0 Then
                    CapReg(1, 2)
                    CapReg(1)
                    CapReg(CSng(((r)) * 2))

                    If (i = 1) Or (i = 4) Then
                        x1 = ((oph) / 2 - (r))
                    Else
                        x1 = ((r) - (oph) / 2)
                    End If
                    If (i = 1) Or (i = 2) Then
                        y1 = ((opw) / 2 - (r))
                    Else
                        y1 = ((r) - (opw) / 2)
                    End If
                    CapReg(CSng(x1))

                    CapReg(CSng(y1))


                    CapReg(0, 1)

                End If
            Next
        End If

        ' The corner size shrinks by the ring width, e.g. r 0.5 and r2 0.1 give 0.4.
        r = r - r2


        CapReg(4, 2)
        CapReg(0)

        'count point
        num = 0
        For i = 1 To 4
            num = num + 1
            If sel(i) = 1 Then
                num = num + 1
            End If
        Next

        CapReg(num)

        ' Both sizes shrink by twice the ring width, e.g. 2 x 1 with r2 0.1 becomes 1.8 x 0.8,
        ' which insets the hole by r2 on each side.
        oph = oph - (r2 * 2)
        opw = opw - (r2 * 2)

        For i = 1 To 4
            If (i = 1) Or (i = 4) Then
                x1 = ((oph / 2))
            Else
                x1 = ((-oph / 2))
            End If
            If (i = 1) Or (i = 2) Then
                y1 = ((opw / 2))
            Else
                y1 = ((-opw / 2))
            End If

            If sel(i) = 1 Then
                If (i = 1) Then
                    CapReg(CSng(x1))
                    xo = x1
                    CapReg(CSng(y1 - r))
                    yo = y1 - r
                    CapReg(CSng((x1) - r))
                    CapReg(CSng((y1)))
                ElseIf (i = 2) Then
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 - r)))
                ElseIf (i = 3) Then
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                    CapReg(CSng((x1 + r)))
                    CapReg(CSng((y1)))
                Else
                    CapReg(CSng((x1 - r)))
                    CapReg(CSng((y1)))
                    CapReg(CSng((x1)))
                    CapReg(CSng((y1 + r)))
                End If
            Else
                CapReg(CSng(x1))

                CapReg(CSng(y1))
                If (i = 1) Then
                    xo = x1
                    yo = y1
                End If
            End If
        Next i

        CapReg(CSng(xo))
        CapReg(CSng(yo))
        CapReg(0)
        CapReg(0, 1)

        ' Clear circles use the reduced r and the inset sizes, so the hole's corners are rounded
        ' even when the outer corners are straight cuts.
        For i = 1 To 4
            If sel(i) <> 0 Then
                CapReg(1, 2)
                CapReg(0)
                CapReg(CSng(((r)) * 2))

                If (i = 1) Or (i = 4) Then
                    x1 = ((oph) / 2 - (r))
                Else
                    x1 = (((r) - (oph) / 2))
                End If
                If (i = 1) Or (i = 2) Then
                    y1 = ((opw) / 2 - (r))
                Else
                    y1 = ((r) - (opw) / 2)
                End If
                CapReg(CSng(x1))
                CapReg(CSng(y1))
                CapReg(0, 1)
            End If
        Next

        CapReg(-1, -1)
    End Sub

End Class
