' Converts an OrCAD/PCB II netlist into a CADNES pin list, and writes pin lists back out in
' OrCAD/PCB II form. Convert reads records through GetRecode and skips the header up to its
' closing brace. It then alternates between part lines and the pin lines under them, collecting
' signal, reference and pin entries, which are sorted and written once input runs out or the final
' ")" is met. Problems go to ConvertEOut; the log header is written only while ConvertErr is still
' zero. PutDatas sorts with Srtref before grouping, and Sample supplies help text showing the
' layout.
Imports Common

Public Class ORCADPCB2
    Inherits _Format

    Public Overrides Function Convert() As Boolean
        Dim DATA As New List(Of PINLIST)
        Dim Tan As String
        Dim Ref As String
        Dim Fcd As Short
        Dim Pos As Integer
        Dim Name As String
        Dim Buf2 As String
        Dim Lineno As Integer
        Dim Sig As String
        Dim PartRef As String

        ' Any runtime error jumps to ConvErr, which shows a message and resumes at the statement
        ' after the failing one, so parsing carries on rather than stopping.
        On Error GoTo ConvErr
        Lineno = 1
        PartRef = ""
        ConvertData = 0
        ConvertErr = 0
        DATA.Clear()

        ' The first record must exist; if GetRecode reports a nonzero Fcd here, nothing is
        ' converted and False is returned.
        Buf2 = GetRecode(Fcd)
        If Fcd <> 0 Then
            Call MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If

        Buf2 = Trim(Buf2)
        Name = Buf2

        Buf2 = ("CADNES,OrCAD/PCB2 netlist")
        ConvertOut.WriteLine(Buf2)

        ' When the first record has no "}" or starts with one, records are skipped up to and
        ' including the first that holds "}"; e.g. "( { OrCAD/PCB II Netlist Format" gives 0, so
        ' "Time Stamp - }" ends the skip.
        If InStr(Name, "}") <= 1 Then

            Do
                Buf2 = GetRecode(Fcd)
                If Fcd <> 0 Then
                    Call MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
                    Convert = False
                    Exit Function
                End If
                Buf2 = Trim(Buf2)
                ' Blank records are not counted in Lineno, and a blank leaves the loop condition
                ' true, so reading goes on.
                If Buf2 = "" Then Continue Do
                Sig = Buf2
                Lineno = Lineno + 1
            Loop While InStr(Buf2, "}") <= 0
        End If
' Nextline2 reads the next non-blank record in part mode; end of input (nonzero Fcd) goes straight
' to writing what was collected.
Nextline2:
        Buf2 = GetRecode(Fcd)
        If Fcd <> 0 Then GoTo netdefend
        Buf2 = Trim(Buf2)
        If Buf2 = "" Then GoTo Nextline2
        Sig = Buf2
        Lineno = Lineno + 1

Nextline3:  '----- Detect Parts reference  ----------
        If Buf2 = ")" Then GoTo netdefend
        ' Lines that are neither the closing ")" nor a part opener are ignored.
        If Left(Buf2, 1) <> "(" Then GoTo Nextline2


        ' Cleared first so that if this part line is malformed, the pins after it are skipped by
        ' the empty-PartRef test instead of being credited to the previous part.
        PartRef = ""
        ' A part line reads "( timestamp BOM-ID reference value"; e.g. "( 01013E99 22pF C1001
        ' 22pF" drops "(", discards "01013E99", puts "22pF" in Name and takes "C1001" as PartRef.
        Buf2 = Trim(Right(Buf2, Len(Buf2) - 1))   ' Target
        Pos = InStr(Buf2, " ")
        If Pos < 1 Then GoTo ErrSyntax

        Buf2 = Trim(Right(Buf2, Len(Buf2) - Pos))
        Pos = InStr(Buf2, " ")  ' BOM-ID
        If Pos < 1 Then GoTo ErrSyntax

        Name = Trim(Left(Buf2, Pos - 1))
        Buf2 = Trim(Right(Buf2, Len(Buf2) - Pos))

        Pos = InStr(Buf2, " ")  ' reference
        If Pos < 1 Then
            ' When nothing follows the reference field, the remaining text is the reference.
            PartRef = Buf2
        Else
            PartRef = Trim(Left(Buf2, Pos - 1))
        End If

        ' For a keep-out area the token after "(K)" becomes the reference and the line is logged
        ' as an error, but its pins are still collected under that reference.
        If PartRef = "(K)" Then     ' orcad/pcb2 keep out area
            Buf2 = Trim(Right(Buf2, Len(Buf2) - Pos))
            Pos = InStr(Buf2, " ")  ' BOM-ID
            If Pos < 1 Then PartRef = "" : GoTo ErrSyntax
            PartRef = Trim(Left(Buf2, Pos - 1))
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "OrCAD/PCB2")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + " [" + PartRef + "]   Line No. = " + Str(Lineno) + " <--> " + Sig)
            ConvertErr = ConvertErr + 1
        End If

        ' A reference holding a space is reported through Nextline4, which then carries on with
        ' the pin lines.
        If InStr(PartRef, " ") > 0 Then
            Buf2 = UpgradeUtility.ResourcesGetString(8475) + " " + Str(Lineno) + "<-->" + Sig + vbCr + " REF= " + PartRef
            GoTo Nextline4
        End If

' Nextline1 reads pin lines for the current part until a line starting with ")" sends control back
' to part mode.
Nextline1:  '----  Detect pin and signal   ------
        Buf2 = GetRecode(Fcd)
        If Fcd <> 0 Then GoTo netdefend
        Buf2 = Trim(Buf2)
        If Buf2 = "" Then GoTo Nextline1
        Sig = Buf2
        Lineno = Lineno + 1

        '----------------------------------------
        '   Return the reference detection 
        '----------------------------------------
        If Left(Buf2, 1) = ")" Then GoTo Nextline2

        If Left(Buf2, 1) <> "(" Then GoTo ErrSyntax

        ' A pin line must be "( pin signal )"; e.g. "( 2 X00446 )" loses both brackets to leave "2
        ' X00446", giving Tan "2" and Ref "X00446".
        If Len(Buf2) < 5 Then GoTo ErrSyntax

        Buf2 = Trim(Right(Buf2, Len(Buf2) - 1))
        If Right(Buf2, 1) <> ")" Then GoTo ErrSyntax

        If Len(Buf2) < 4 Then GoTo ErrSyntax


        Buf2 = Trim(Left(Buf2, Len(Buf2) - 1))
        Pos = InStr(1, Buf2, " ")
        If Pos < 1 Then GoTo ErrSyntax

        Tan = Trim(Left(Buf2, Pos - 1))
        Ref = Trim(Right(Buf2, Len(Buf2) - Pos))
        ' if signal name is '?' ----> next
        If Ref = "?" Or PartRef = "" Then GoTo Nextline1

        ' Entries are built from the signal name, the part reference and the pin number in that
        ' order; pins with signal "?" were skipped just above.
        DATA.Add(New PINLIST(Ref, PartRef, Tan))
        ConvertData = ConvertData + 1
        ' A signal name with a space is still stored, then reported.
        If InStr(Ref, " ") > 0 Then
            Buf2 = UpgradeUtility.ResourcesGetString(8474) + " " + Str(Lineno) + "<-->" + Sig
            GoTo Nextline4
        End If
        GoTo Nextline1

netdefend:
        ' Output lines are signal, reference and pin joined by single spaces, after sorting when
        ' there are two or more entries.
        If ConvertData > 1 Then
            Call Pinsort(DATA)
        End If
        For Pos = 0 To ConvertData - 1
            Sig = Trim(DATA.Item(Pos).Sig) + " " + Trim(DATA.Item(Pos).Ref) + " " + Trim(DATA.Item(Pos).Tan)
            ConvertOut.WriteLine(Sig)
        Next Pos

        Exit Function

' ErrSyntax falls through into Nextline4 and both return to pin mode, so after a bad part line the
' following pins are read but dropped because PartRef is empty.
ErrSyntax:
        Buf2 = UpgradeUtility.ResourcesGetString(11118) + " " + Str(Lineno)

Nextline4:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "OrCAD/PCB2")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Buf2)
        ConvertErr = ConvertErr + 1
        GoTo Nextline1


ConvErr:
        Cursor.Current = Cursors.Default

        Buf2 = ("Net input of OrCAD/PCB2 format " + ErrorToString)
        Call MsgBox(Buf2, , UpgradeUtility.ResourcesGetString(1562))
        ' Resume Next continues at the statement after the one that raised the error.
        Resume Next

    End Function

    Public Overrides Sub Initialize()
        FormatName = "OrCAD/PCB II"
        FormatIndex = 41
    End Sub


    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        Dim Tan As String
        Dim Sig As String
        Dim Name As String
        Dim LastName As String
        Dim Buffer As String
        Dim i As Integer
        On Error GoTo RecErr

        ' A new part block opens whenever Ref differs from the previous entry, so Srtref must
        ' bring all entries of one reference together or that part is written as several blocks.
        Call Srtref(data)

        ConvertOut.WriteLine("( { OrCAD/PCB II Netlist Format")
        ConvertOut.WriteLine("Time Stamp - }")
        Name = ""
        Buffer = ""
        LastName = ""
        For i = 0 To data.Count - 1
            Name = Trim(data(i).Ref)
            If Name <> LastName Then

                ' " )" closes the previous part before every block but the first; the last part is
                ' closed after the loop, and with empty data only " )" and ")" follow the header.
                If LastName <> "" Then  ' if 1 or second x
                    ConvertOut.WriteLine(" )")
                End If
                LastName = Name
                ' Time stamp, BOM-ID and value are not in the pin list, so fixed placeholders fill
                ' those fields; e.g. reference C1 gives " ( XXXXXXX XX C1 XX".
                ConvertOut.WriteLine(" ( " + "XXXXXXX" + " " + "XX" + " " + Trim(data(i).Ref) + " " + "XX")
            End If
            Tan = Trim(data(i).Tan)
            Sig = Trim(data(i).Sig)
            Buffer = "  ( " + Tan + " " + Sig + " )"
            ConvertOut.WriteLine(Buffer)
        Next i
        ConvertOut.WriteLine(" )")
        ConvertOut.WriteLine(")")
        Exit Function

RecErr:
        ' After this message the function ends without writing the closing lines.
        Call MsgBox(ErrorToString, , "OrCAD/PCB II ERROR")
    End Function

    Public Overrides Function Sample() As List(Of String)
        Dim S As New List(Of String)
        S.Add(Title)
        S.Add("")
        S.Add("")
        ' The first block is a template in which △ marks a space or tab, as its footnote line
        ' says; the second block is a filled-in example.
        S.Add(Space(10) + "( { OrCAD/PCB II Netlist Format")
        S.Add(Space(10) + "SDI VIDEO IN                                  Revised: Sunday, February 03, 2008")
        S.Add(Space(10) + "E07-006                                       Revision: B")
        S.Add(Space(10) + "Time Stamp - }")
        S.Add(Space(10) + "△(△01013E99△22pF△参照名△22pF")
        S.Add(Space(10) + "△△(△端子番号△信号名△)")
        S.Add(Space(10) + "△△(△端子番号△信号名△)")
        S.Add(Space(10) + "          ・")
        S.Add(Space(10) + "          ・")
        S.Add(Space(10) + "△△(△端子番号△信号名△)")
        S.Add(Space(10) + "△)")
        S.Add(Space(10) + "△(△010145B1△0.1uF△参照名△0.1uF")
        S.Add(Space(10) + "△△(△端子番号△信号名△)")
        S.Add(Space(10) + "△△(△端子番号△信号名△)")
        S.Add(Space(10) + "△)")
        S.Add(Space(10) + "          ・")
        S.Add(Space(10) + "          ・")
        S.Add(Space(10) + ")")
        S.Add(Space(10) + "                      ※△ 空白 又はタブ")
        S.Add(Space(10) + "")
        S.Add(Space(10) + "( { OrCAD/PCB II Netlist Format")
        S.Add(Space(10) + "SDI VIDEO IN                                  Revised: Sunday, February 03, 2008")
        S.Add(Space(10) + "E07-006                                       Revision: B")
        S.Add(Space(10) + "Time Stamp - }")
        S.Add(Space(10) + " ( 01013E99 22pF C1001 22pF")
        S.Add(Space(10) + "  ( 1 GND )")
        S.Add(Space(10) + "  ( 2 X00446 )")
        S.Add(Space(10) + " )")
        S.Add(Space(10) + " ( 01013EA9 22pF C1002 22pF")
        S.Add(Space(10) + "  ( 1 GND )")
        S.Add(Space(10) + "  ( 2 X00498 )")
        S.Add(Space(10) + ")")
        S.Add(Space(10) + " ( 010145B1 0.1uF C1003 0.1uF")
        S.Add(Space(10) + "  ( 1 GND )")
        S.Add(Space(10) + "  ( 2 X00597 )")
        S.Add(Space(10) + " )")
        S.Add(Space(10) + ")")
        Sample = S
    End Function

End Class
