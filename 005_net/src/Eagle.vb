' Converts netlists between a fixed-column text layout and the program's internal pin list.
' Convert skips the optional Netlist preamble up to the column heading. It then splits each record
' on spaces into net, part and pad, and writes "net part pad" lines to ConvertOut. Continuation
' lines that begin with a space inherit the net of the line above. Malformed records are counted
' in ConvertErr and described on ConvertEOut. PutDatas writes the same layout back from a PINLIST
' sequence: a fixed header, then nine- and eleven-character columns with a blank line before each
' new net.
Imports Common

Public Class Eagle
    Inherits _Format

    Public Overrides Function Convert() As Boolean


        On Error GoTo ErrCHK
        Dim wrk As String, fNM As String
        Dim tANT As String, lp As Short
        Dim cp As Short, rCnt As Integer
        Dim rCode As Short
        ConvertData = 0 : ConvertErr = 0
        ' The log header goes to ConvertEOut, and the converted data goes to ConvertOut.
        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "EAGLE")
        ConvertEOut.WriteLine(" ")
        Dim tSIG As String
        wrk = "CADNES,EAGLE netlist"
        ConvertOut.WriteLine(wrk)
        Dim tREF As String
        tREF = ""
' Here, unlike the data loop, a read failure is reported in a message box, because the file ended
' before any data line.
RdDat:
        wrk = GetRecode(rCode)
        If rCode <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If
        tANT = wrk
        wrk = Tabsp(wrk)
        If wrk = "" Then GoTo RdDat
        rCnt += 1

        ' If the first non-blank line is not exactly Netlist, it is consumed without being parsed,
        ' and data reading starts on the next record.
        If wrk <> "Netlist" Then GoTo RdDat2
' Skips preamble lines until the column heading, the first line starting with Net.
RdD1:
        wrk = GetRecode(rCode)
        If rCode <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If
        tANT = wrk
        wrk = Tabsp(wrk)
        If wrk = "" Then GoTo RdD1
        rCnt += 1
        If Left(wrk, 3) <> "Net" Then GoTo RdD1

' This is the data loop. A nonzero rCode is the normal end of input. Raw empty lines are skipped
' before counting, while lines that are empty only after Tabsp are counted first.
RdDat2:
        wrk = GetRecode(rCode)
        If rCode <> 0 Then Exit Function
        tANT = wrk
        If wrk = "" Then GoTo RdDat2
        rCnt += 1
        wrk = Tabsp(wrk)
        If wrk = "" Then GoTo RdDat2

        ' Parsing uses the raw line kept in tANT, because the leading space that marks a
        ' continuation line must still be visible.
        wrk = tANT
        ' A continuation line keeps tREF, the net name from the previous line, and is parsed
        ' starting at the part column.
        If Left(wrk, 1) = " " Then GoTo SkipDat1

        wrk = Trim(wrk)

        ' Here tREF holds the net, and tRDD below holds the part.
        cp = InStr(wrk, " ")
        If cp < 1 Then GoTo SkipData
        If Len(wrk) = cp Then GoTo SkipData
        tREF = Trim(Left(wrk, cp - 1))
        wrk = Right(wrk, Len(wrk) - cp)

SkipDat1:
        Dim tRDD As String
        tRDD = ""
        Dim tPIN As String
        tPIN = ""
        wrk = Trim(wrk)
        cp = InStr(wrk, " ")
        ' Only one token remains, so there is no pad to read.
        If cp < 1 Then
            wrk = UpgradeUtility.ResourcesGetString(5444) & " REF= " & tRDD _
            & vbCr & Str(rCnt)
            GoTo SkipDat2
        ElseIf cp > 1 Then
            tRDD = Trim(Left(wrk, cp - 1))
        Else
            wrk = UpgradeUtility.ResourcesGetString(5444) & "  Line No.=" & Str(rCnt)
            wrk = wrk & " <-->" & tANT
            ConvertEOut.WriteLine(wrk)
            ConvertErr += 1
            GoTo RdDat2
        End If

        If Len(wrk) = cp Then GoTo SkipDat4

        wrk = Right(wrk, Len(wrk) - cp)
        wrk = Trim(wrk)
        If wrk = "" Then GoTo SkipDat4

        ' The pad is the token after the part. The Pin and Sheet columns that follow are ignored,
        ' so in GND C1 2 2 1 the result is GND C1 2.
        cp = InStr(wrk, " ")
        If cp < 1 Then
            tPIN = Trim(wrk)
            If tPIN = "" Then GoTo SkipDat4
            wrk = ""
        Else
            tPIN = Trim(Left(wrk, cp - 1))
            ' A pad written as "-" is reported and the record is dropped.
            If tPIN = "-" Then
                wrk = UpgradeUtility.ResourcesGetString(5444) & "Line No.= " & Str(rCnt) & _
                "  Pin=" & tPIN
                wrk = wrk & " <-->" & tANT
                ConvertEOut.WriteLine(wrk)
                ConvertErr += 1
                GoTo RdDat2
            End If

            ' Strips the P$ prefix, so P$12 becomes 12. This check, like the "-" check, runs only
            ' when more columns follow the pad.
            If Len(tPIN) > 2 And Left(tPIN, 2) = "P$" Then
                tPIN = Right(tPIN, Len(tPIN) - 2)
            End If
        End If

        Dim tANS As String
        tANS = tREF & " " & tRDD & " " & tPIN
        ConvertOut.WriteLine(tANS)
        ConvertData += 1
        ' A record read before any net name is still written with an empty net, and is also
        ' reported.
        If tREF = "" Then
            wrk = UpgradeUtility.ResourcesGetString(3099) & " " & Str(rCnt)
            wrk = wrk & "<-->" & tANT
            ConvertEOut.WriteLine(wrk)
            ConvertErr += 1
        End If
        GoTo RdDat2

' SkipData and SkipDat4 set the message. SkipDat2 appends the raw line, writes it to ConvertEOut
' and counts the error.
SkipData:
        wrk = UpgradeUtility.ResourcesGetString(11117) & " " & Str(rCnt)
SkipDat2:
        wrk = wrk & "<-->" & tANT
        ConvertEOut.WriteLine(wrk)
        ConvertErr += 1
        GoTo RdDat2

SkipDat4:
        wrk = UpgradeUtility.ResourcesGetString(11118) & " " & Str(rCnt)
        GoTo SkipDat2

' Unlike DSN_SPARTK, an exception ends Convert after the message box.
ErrCHK:
        wrk = "Net Input of EAGLE format " & ErrorToString()
        MsgBox(wrk, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))

        Exit Function
    End Function

    Public Overrides Sub Initialize()
        FormatName = "EAGLE"
        FormatIndex = 44 'EAGLE
    End Sub
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean

        On Error GoTo ErrCHK

        ' Writes a fixed header in the layout that Convert's preamble skipping expects, ending
        ' with the column heading line.
        ConvertOut.WriteLine("Netlist")
        ConvertOut.WriteLine("")
        Dim tMJD As String
        tMJD = NetDef.SetDate
        Dim I As Integer
        ' The Mid statement replaces characters in place, so the date keeps its length. Each of
        ' the three marker characters becomes "/" or a space.
        For I = 1 To Len(tMJD)
            If Mid(tMJD, I, 1) = "年" Then Mid(tMJD, I, 1) = "/"
            If Mid(tMJD, I, 1) = "月" Then Mid(tMJD, I, 1) = "/"
            If Mid(tMJD, I, 1) = "日" Then Mid(tMJD, I, 1) = " "
        Next I
        ConvertOut.WriteLine("Exported from Barcode_reader.sch at " + tMJD)
        ConvertOut.WriteLine("")
        ConvertOut.WriteLine("EAGLE Version 4.16r2 Copyright (c) 1988-2006 CadSoft")
        ConvertOut.WriteLine("")
        ConvertOut.WriteLine("Net      Part     Pad      Pin        Sheet")

        Dim tSIG As String
        tSIG = ""
        Dim tANS As String
        Dim tREF As String
        tREF = ""
        Dim tSIN As String
        Dim tNMB As String
        Dim tPIN As String
        ' Each field is padded to its column width. A field at or over the width gets a single
        ' trailing space, so columns stay separated but no longer line up.
        For I = 0 To data.Count() - 1
            With data.Item(I)
                tSIN = Trim(.Sig)
                ' Example: a Sig of GND becomes GND plus six spaces, nine characters in all.
                If Len(tSIN) < 9 Then
                    tSIN &= Space(9 - Len(tSIN))
                Else
                    tSIN &= " "
                End If
                tREF = Trim(.Ref)
                If Len(tREF) < 9 Then
                    tREF &= Space(9 - Len(tREF))
                Else
                    tREF &= " "
                End If
                tNMB = Trim(.Tan)
                If Len(tNMB) < 9 Then
                    tNMB &= Space(9 - Len(tNMB))
                Else
                    tNMB &= " "
                End If
                ' Both the Pad and Pin columns are filled from Tan. The final column is always 1.
                tPIN = Trim(.Tan)
                If Len(tPIN) < 11 Then
                    tPIN &= Space(11 - Len(tPIN))
                Else
                    tPIN &= " "
                End If

                'ZUKEI_NMのNET番号が変わったとき
                If tSIN <> tSIG Then
                    ' tSIG starts empty, and a padded tSIN is never empty, so the first record
                    ' always opens a group. A blank line precedes each new net, and later lines of
                    ' the same net get nine spaces in the net column.
                    ConvertOut.WriteLine("")
                    'SIG + REF + NMB + PIN + (1)
                    tANS = tSIN & tREF & tNMB & tPIN & "1"
                Else
                    'SPACE + REF + NMB + PIN + (1)
                    tANS = Space(9) & tREF & tNMB & tPIN & "1"
                End If
                ConvertOut.WriteLine(tANS)
                ' The padded form is stored, so the next comparison is made between values padded
                ' the same way.
                tSIG = tSIN
            End With
        Next

        Exit Function

ErrCHK:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")

    End Function

    ''' <summary>
    ''' Returns the Title, a template of the column layout with a note on which pin column is used,
    ''' and a sample listing with several nets.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim retV As New System.Collections.Generic.List(Of String)
        retV.Add(Title) : retV.Add("") : retV.Add("")
        retV.Add(Space(10) + "Netlist")
        retV.Add(Space(10) + "Exported from Barcode_reader.sch at 2009/01/01 01:00:00")
        retV.Add(Space(10) + "EAGLE Version 4.16r2 Copyright (c) 1988-2006 CadSoft")
        retV.Add(Space(10) + "Net      Part     Pad      Pin        Sheet")
        retV.Add("")
        retV.Add(Space(10) + "信号名△参照名△端子番号△端子名△頁番号")
        retV.Add(Space(10) + "△△△△参照名△端子番号△端子名△頁番号")
        retV.Add(Space(20) + "・")
        retV.Add(Space(20) + "・")
        retV.Add(Space(10) + "信号名△参照名△端子番号△端子名△頁番号")
        retV.Add(Space(10) + "△△△△参照名△端子番号△端子名△頁番号")
        retV.Add(Space(20) + "・")
        retV.Add(Space(20) + "・")
        retV.Add(Space(30) + "端子名ではなく端子番号が有効となります")
        retV.Add("") : retV.Add("")

        retV.Add(Space(10) + "Netlist")
        retV.Add("")
        retV.Add(Space(10) + "Exported from Barcode_reader.sch at 2009/01/01 01:00:00")
        retV.Add("")
        retV.Add(Space(10) + "EAGLE Version 4.16r2 Copyright (c) 1988-2006 CadSoft")
        retV.Add("")
        retV.Add(Space(10) + "Net      Part     Pad      Pin        Sheet")
        retV.Add("")
        retV.Add(Space(10) + "GND      C1       2        2          1")
        retV.Add(Space(10) + "         C2       2        2          1")
        retV.Add(Space(10) + "         C3       2        2          1")
        retV.Add("")
        retV.Add(Space(10) + "N$1      CONTROL_XXX 7        KL         1")
        retV.Add(Space(10) + "         R6       2        2          1")
        retV.Add(Space(10) + "         R8       2        2          1")
        retV.Add("")
        retV.Add(Space(10) + "N$2      CON_CCD  9        1          1")
        retV.Add(Space(10) + "         CON_CCD_EXT 9        KL         1")

        Return retV
    End Function
End Class
