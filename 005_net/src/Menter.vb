' Reads and writes a netlist format in which each record is NET 'name' followed by space-separated
' REF-PIN pairs and optional parenthesised attributes. After a fixed header line, Convert reads
' records from Inputs and writes one "signal ref pin" line per pair to ConvertOut. Malformed
' records go to ConvertEOut, and ConvertData and ConvertErr count pairs and errors. There is no
' continuation mark, so each record is parsed on its own and one signal may fill many records.
' PutDatas writes a PINLIST back in this layout, repeating the NET prefix when a line wraps, and
' Sample supplies help text.
Option Strict Off
Option Explicit On
Imports Common

Public Class Menter
    Inherits _Format

    ''' <summary>
    ''' Port from Menter.bas
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        Dim wRecode As String
        Dim datano, datano2 As Short
        Dim wStr, wStr2 As String
        Dim strRNo, strPINNo As String
        ' dataoff only records whether any non-empty record has been read; it decides whether
        ' running out of input is reported as missing input.
        Dim dataoff As Short
        Dim lineno As Integer
        Dim wString1 As String
        Dim worg As String


        On Error GoTo errexit

        lineno = 0
        wString1 = "CADNES,MENTOR netlist"

        ConvertData = 0
        ConvertErr = 0

        dataoff = 0

        ConvertOut.WriteLine(wString1)
        ' There is no end marker; reading stops only when Inputs returns a nonzero datano or a
        ' runtime error occurs.
        Do
            wRecode = Inputs.GetRecode(datano)
            If datano <> 0 Then
                If dataoff = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                End If
                Exit Function
            End If
            worg = wRecode
            If wRecode = "" Then
                GoTo MENnext
            End If
            ' Empty raw records are skipped before this count, so lineno counts only non-empty
            ' records.
            lineno = lineno + 1
            dataoff = 1
            wRecode = NetDef.Tabsp(wRecode)
            If wRecode = "" Then
                GoTo MENnext
            End If
            wStr2 = ""

            ' Lines starting with '#' are comments; any other record must begin with NET or it is
            ' logged with message 11118.
            If Left(wRecode, 1) = "#" Then
                GoTo MENnext
            End If
            If Left(wRecode, 3) <> "NET" Then
                GoTo MENnext453
            End If
            ' The signal name lies between the first two single quotes. Example: "NET 'GND' IC15-7
            ' (NET_TYPE,...)" gives wStr2 "GND" and leaves "IC15-7 (NET_TYPE,...)". A missing
            ' closing quote or an empty name gives 11117. No opening quote, a blank name or
            ' nothing after either quote gives 11118.
            datano2 = InStr(wRecode, "'")
            If datano2 < 1 Then
                GoTo MENnext453
            End If
            If Len(wRecode) = datano2 Then
                GoTo MENnext453
            End If
            wRecode = Right(wRecode, Len(wRecode) - datano2)
            wRecode = Trim(wRecode)
            datano2 = InStr(wRecode, "'")
            If datano2 < 1 Then
                GoTo MENnext1
            End If
            If datano2 <= 1 Then
                GoTo MENnext1
            End If
            wStr2 = Trim(Left(wRecode, datano2 - 1))
            If wStr2 = "" Or Len(wRecode) = datano2 Then
                GoTo MENnext453
            End If
            ' A name with a space is reported but still used.
            If InStr(wStr2, " ") > 0 Then
                Dim wMsg As String
                wMsg = UpgradeUtility.ResourcesGetString(8474) & " " & Str(lineno) & "<-->" & worg
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MENTOR")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(wMsg)
                ConvertErr = ConvertErr + 1
            End If
            wRecode = Right(wRecode, Len(wRecode) - datano2)
            wRecode = Trim(wRecode)

            ' Each pass takes one REF-PIN pair ending at the next space. A remainder starting with
            ' '(' is an attribute block and ends the record, so attributes are never read.
            ' Continuing the example: ref IC15, pin 7, remainder "(NET_TYPE,...)".
            Do
                strRNo = ""
                strPINNo = ""
                If Left(wRecode, 1) = "(" Then
                    GoTo MENnext
                End If
                datano2 = InStr(wRecode, "-")
                If datano2 < 1 Then
                    GoTo MENnext453
                End If
                ' A '-' first in the remainder logs that remainder itself, joined to the raw
                ' record; a '-' as the last character logs message 5444 with the line number
                ' instead.
                If datano2 <= 1 Then
                    GoTo MENnext2
                End If
                strRNo = Trim(Left(wRecode, datano2 - 1))
                If strRNo = "" Then
                    GoTo MENnext453
                End If
                If Len(wRecode) = datano2 Then
                    wRecode = UpgradeUtility.ResourcesGetString(5444) & " Line No.=" & " " & Str(lineno)
                    GoTo MENnext2
                End If
                wRecode = Right(wRecode, Len(wRecode) - datano2)
                wRecode = Trim(wRecode)
                datano2 = InStr(wRecode, " ")
                If datano2 < 1 Then
                    strPINNo = Trim(wRecode)
                    If strPINNo = "" Then
                        GoTo MENnext453
                    End If
                    ' The last pair of a record may not hold a second '-': "IC1-2-3" leaves "2-3"
                    ' as the pin and is logged with 11118.
                    If InStr(wRecode, "-") > 0 Then
                        GoTo MENnext453
                    End If
                    wRecode = ""
                Else
                    strPINNo = Trim(Left(wRecode, datano2 - 1))
                    If strPINNo = "" Then
                        GoTo MENnext453
                    End If
                    wRecode = Right(wRecode, Len(wRecode) - datano2)
                    wRecode = Trim(wRecode)
                End If

                wStr = wStr2 & " " & strRNo & " " & strPINNo
                ' The pair is written before the space checks, so flagged pairs are reported but
                ' kept.
                ConvertOut.WriteLine(wStr)
                ConvertData = ConvertData + 1

                If InStr(strRNo, " ") > 0 Then
                    Dim wMsg As String
                    wMsg = UpgradeUtility.ResourcesGetString(8475) & " " & Str(lineno) & "<-->" & worg & vbCr & " REF= " & strRNo
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MENTOR")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(wMsg)
                    ConvertErr = ConvertErr + 1
                End If
                If InStr(strPINNo, " ") > 0 Then
                    Dim wMsg As String
                    wMsg = UpgradeUtility.ResourcesGetString(8476) & " " & Str(lineno) & "<-->" & worg & vbCr & " REF = " & strRNo & " PIN = (" & strPINNo & ")"
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MENTOR")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(wMsg)
                    ConvertErr = ConvertErr + 1
                End If
                If wRecode = "" Then
                    GoTo MENnext
                End If
            Loop Until Left(wRecode, 1) = "("
' Every path, the error tail included, returns here to read the next record.
MENnext:
            GoTo GetMENnext
' MENnext1 sets the 11117 text and falls into MENnext2, which appends "<-->" and the raw record,
' writes the log header before the first error, logs the line and counts it.
MENnext1:
            wRecode = UpgradeUtility.ResourcesGetString(11117) & " " & Str(lineno)
MENnext2:
            wRecode = wRecode & "<-->" & worg
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MENTOR")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(wRecode)
            ConvertErr = ConvertErr + 1
            GoTo MENnext
MENnext453:
            wRecode = UpgradeUtility.ResourcesGetString(11118) & " " & Str(lineno)
            GoTo MENnext2
GetMENnext:
        Loop
' A runtime error restores the default cursor, shows the error text and ends the conversion.
errexit:
        Cursor.Current = Cursors.Default
        wRecode = "Net input of MENTOR format " & ErrorToString()
        MsgBox(wRecode, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Exit Function
    End Function

    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(2564)
        FormatIndex = 18
    End Sub

    ''' <summary>
    ''' Port from NetCnv.bas MenterPUT2 function
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean
        ' Pairs are grouped by runs of equal Sig, so data should be ordered by signal. A signal
        ' that recurs later gets another NET line with the same name.
        Dim i As Integer
        Dim wstr, wstr2, wstr3, wstr4 As String
        Dim wbuf As String
        Dim wsig As String

        On Error GoTo errexit
        wstr2 = ""
        wstr3 = ""

        For i = 0 To data.Count - 1
            Dim wdata As PINLIST
            wdata = data.Item(i)
            wstr = Trim(wdata.Sig)
            wdata = data.Item(i)
            wbuf = Trim(wdata.Ref)
            wdata = data.Item(i)
            wsig = Trim(wdata.Tan)
            ' On a new Sig the built line is flushed and a new one starts with NET 'name'. The
            ' prefix is padded to 13 characters, or followed by one space when longer: "NET 'GND'"
            ' is 9 characters and gets 4 spaces.
            If wstr <> wstr2 Then
                wstr2 = wstr
                If wstr3 <> "" Then
                    ConvertOut.WriteLine(wstr3)
                End If
                wstr = "NET '" & wstr & "'"
                If Len(wstr) < 13 Then
                    wstr3 = wstr & Space(13 - Len(wstr))
                Else
                    wstr3 = wstr & " "
                End If
            End If
            wstr4 = wbuf + "-" + wsig
            ' When the next pair would pass 70 characters and the line already holds a pair, the
            ' line is written and another starts with the same NET prefix, as the format has no
            ' continuation mark. wstr2 is used because wstr may already hold the prefix string
            ' rather than the bare name.
            If Len(wstr3) + Len(wstr4) > 70 And Right(wstr3, 1) <> " " Then
                ConvertOut.WriteLine(wstr3)
                wstr = "NET '" & wstr2 & "'"
                If Len(wstr) < 13 Then
                    wstr3 = wstr & Space(13 - Len(wstr))
                Else
                    wstr3 = wstr & " "
                End If
            End If
            ' A line ending in a space holds only the fresh prefix, so its first pair is added
            ' directly; later pairs get a separating space.
            If Right(wstr3, 1) <> " " Then
                wstr3 = wstr3 & " " & wstr4
            Else
                wstr3 = wstr3 & wstr4
            End If
        Next

        ' No header or end marker is written, so an empty list produces no output.
        If wstr3 <> "" Then
            ConvertOut.WriteLine(wstr3)
        End If

        Exit Function
errexit:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Menter エラ－")
    End Function

    ''' <summary>
    ''' Help text for this format: the title, a template of the NET record, notes that parenthesised
    ''' attributes are not imported and that a net must repeat its name on each record, and a sample
    ''' with '#' comment lines, attribute blocks and repeated NET 'GND' and 'VCC' records.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim wStr As New List(Of String)
        wStr.Add(Title())
        wStr.Add("")
        wStr.Add("")

        wStr.Add(Space(10) & "＃ コメント行になります")
        wStr.Add(Space(10) & "ＮＥＴ ’信号名’参照名－端子番号△参照名－端子番号△参照名－端子番号")
        wStr.Add(Space(10) & "ＮＥＴ ’信号名’参照名－端子番号△参照名－端子番号△(信号のタイプ、属性)△(信号のタイプ、属性)")
        wStr.Add(" ")
        wStr.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        wStr.Add(Space(10) & "信号のタイプ、属性などの情報は取り込みません。")
        wStr.Add(Space(10) & "継続記号が無い為、次のデ－タにも同一信号名を付けて下さい。")

        wStr.Add(" ")
        wStr.Add(Space(10) & "#  BOARD STATION RELEASE 7.0 NETS FILE FORMAT 1.0")
        wStr.Add(Space(10) & "#")
        wStr.Add(Space(10) & "NET '/SLCTIN' JP16-2 REF-30")
        wStr.Add(Space(10) & "NET '/*EXPRM1' RM7-2 JP10-1 R1-1 JP8-3")
        wStr.Add(Space(10) & "NET '5V' IC2-32 IC2-1 IC2-30 IC1-28 IC13-14 IC12-14 U3-14 IC7-14 IC15-14")
        wStr.Add(Space(10) & "NET 'GND' C7-2 C6-2 C5-2 C4-2 IC2-16 IC1-14 IC13-7 IC12-7 IC14-7 U3-7 IC7-7")
        wStr.Add(Space(10) & "NET 'GND' IC15-7 (NET_TYPE,""0V"")")
        wStr.Add(Space(10) & "NET 'GROUND' C14-2 C13-2 C9-2 C6-2")
        wStr.Add(Space(10) & "NET 'VCC' U2-1 U1-1 RM7-1 JP1-1 JP20-1 R4-1 C7-1 C6-1 C5-1 C2-1 C14-1 C13-1")
        wStr.Add(Space(10) & "NET 'VCC' C9-1 C8-1 REF-3 REF-4 REF-43 REF-44 C1-1 IC2-31")
        wStr.Add(Space(10) & "NET 'VCC' (NET_TYPE,""POW_NET_TYPE"")")

        Return wStr
    End Function
End Class
