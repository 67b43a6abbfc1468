' Reads and writes the MM-2 netlist text format. Convert pulls records from Inputs one at a time
' and splits each into a signal name and comma-separated REF-PIN pairs. For each pair it writes
' one "signal ref pin" line to ConvertOut, logs malformed records to ConvertEOut and keeps running
' totals in ConvertData and ConvertErr. One signal's pairs may span several records, so the
' current signal name and a continuation flag carry over from record to record. PutDatas turns a
' PINLIST back into wrapped $NET records, and Sample returns help text describing the layout.
Option Strict Off
Option Explicit On
Imports Common

Public Class MM2
    Inherits _Format

    ''' <summary>
    ''' Portted from MM2.bas
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        Dim wRecode As String
        Dim datano, datano2 As Short
        Dim wStr As String
        Dim strRNo, strPINNo As String
        ' dataoff is 1 while the previous record ended with a trailing comma, so the next record
        ' goes straight to pair parsing and keeps the current signal name.
        Dim dataoff As Short
        Dim lineno As Integer
        Dim string1, string2 As String
        ' wSigNo numbers the generated names for nets written with nothing before the ';': the
        ' first is UN1, then UN2, because Trim removes the leading blank that Str puts before a
        ' positive number.
        Dim wSigNo As Short
        Dim wSigName As String
        Dim worg As String

        On Error GoTo errexit
        lineno = 0
        wSigNo = 1
        wSigName = ""
        ConvertData = 0
        ConvertErr = 0
        dataoff = 0
        ' The header line is written before any record is read, so it is in the output even when
        ' the first read already fails.
        string1 = "CADNES,MM2 netlist"
        ConvertOut.WriteLine(string1)

' Only the first non-blank record is compared with $NET; anything else is parsed at once as data,
' so the $NET line is optional.
GetMENnext:
        wRecode = Inputs.GetRecode(datano)
        ' A nonzero datano on the first read means no usable input, and the function leaves with
        ' its default False result after the message.
        If datano <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If
        worg = wRecode
        wRecode = NetDef.Tabsp(wRecode)
        If wRecode = "" Then
            GoTo MENnext
        End If
        lineno = lineno + 1
        If wRecode <> "$NET" Then
            GoTo GetMENnext2
        End If
' Read loop for every later record; running out of input before $END leaves the result False
' without a message.
GetMENnext0:
        wRecode = Inputs.GetRecode(datano)
        If datano <> 0 Then
            Exit Function
        End If
        worg = wRecode
        If wRecode = "" Then
            GoTo GetMENnext0
        End If
        lineno = lineno + 1
        wRecode = NetDef.Tabsp(wRecode)
        If wRecode = "" Then
            GoTo GetMENnext0
        End If
GetMENnext2:
        ' $END is the only place the result is set to True, and no record after it is read.
        If wRecode = "$END" Then
            Convert = True
            Exit Function
        End If

        ' A record continues the previous signal either when dataoff is set or when it begins with
        ' a comma, which is stripped; both skip the name part and keep wSigName.
        If dataoff <> 0 Then
            GoTo dataoff1
        End If
        If Left(wRecode, 1) <> "," Then
            GoTo case1
        End If
        wRecode = Right(wRecode, Len(wRecode) - 1)
        GoTo dataoff1
case1:
        ' A record that starts a new signal needs a ';'; without one the whole record is logged
        ' with message 11117 and skipped.
        datano2 = InStr(wRecode, ";")
        If datano2 < 1 Then
            GoTo MM2next453
        End If
        If datano2 <> 1 Then
            GoTo case2
        End If
        wSigName = "UN" & Trim(Str(wSigNo))
        wSigNo = wSigNo + 1
        wRecode = Right(wRecode, Len(wRecode) - 1)
        GoTo dataoff0
case2:
        wSigName = Trim(Left(wRecode, datano2 - 1))
        wRecode = Right(wRecode, Len(wRecode) - datano2)
dataoff0:
        ' A name containing a space is reported but is still used on the output lines.
        If InStr(wSigName, " ") > 0 Then
            string2 = UpgradeUtility.ResourcesGetString(8474) & " " & Str(lineno) & "<-->" & worg
            ' The error log gets its header (input name, date, format) only before its first
            ' entry, which ConvertErr = 0 identifies; every later log write repeats this check.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MM2")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(string2)
            ConvertErr = ConvertErr + 1
        End If
        wRecode = Trim(wRecode)
' Each pass takes one REF-PIN pair. Example: "IC1-1,IC6-6" gives ref IC1 and pin 1, leaving
' "IC6-6", then ref IC6 and pin 6, leaving "", so the record ends with dataoff 0.
dataoff1:
        Do
            strRNo = ""
            strPINNo = ""
            datano2 = InStr(wRecode, "-")
            ' A missing or leading '-', an empty ref, a '-' as the last character or an empty pin
            ' sends the record to message 11118; pairs already written from this record stay in
            ' the output.
            If datano2 < 1 Then
                GoTo MENnext1
            End If
            If datano2 <= 1 Then
                GoTo MENnext1
            End If
            strRNo = Trim(Left(wRecode, datano2 - 1))
            If strRNo = "" Then
                GoTo MENnext1
            End If
            If Len(wRecode) = datano2 Then
                GoTo MENnext1
            End If
            wRecode = Right(wRecode, Len(wRecode) - datano2)
            wRecode = Trim(wRecode)
            datano2 = InStr(wRecode, ",")
            If datano2 < 1 Then
                strPINNo = Trim(wRecode)
                If strPINNo = "" Then
                    GoTo MENnext1
                End If
                wRecode = ""
            Else
                strPINNo = Trim(Left(wRecode, datano2 - 1))
                ' A comma as the last character is kept as "," so the loop stops and dataoff marks
                ' the next record as a continuation, e.g. "B-2," gives pin 2 and leaves ",".
                If Len(wRecode) = datano2 Then
                    wRecode = ","
                Else
                    wRecode = Right(wRecode, Len(wRecode) - datano2)
                    wRecode = Trim(wRecode)
                End If
            End If
            strPINNo = Trim(strPINNo)
            If strPINNo = "" Then
                GoTo MENnext1
            End If
            wStr = wSigName & " " & strRNo & " " & strPINNo

            ' The pair is written before the space checks, so a ref or pin with a space is
            ' reported but not dropped.
            ConvertOut.WriteLine(wStr)
            ConvertData = ConvertData + 1

            If InStr(strRNo, " ") > 0 Then
                string2 = UpgradeUtility.ResourcesGetString(8475) & " " & Str(lineno) & "<-->" & worg & vbCr & " REF= " & strRNo
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MM2")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(string2)
                ConvertErr = ConvertErr + 1
            End If
            If InStr(strPINNo, " ") > 0 Then
                string2 = UpgradeUtility.ResourcesGetString(8476) & " " & Str(lineno) & "<-->" & worg & vbCr & " REF = " & strRNo & " PIN = (" & strPINNo & ")"
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MM2")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(string2)
                ConvertErr = ConvertErr + 1
            End If
            If wRecode = "" Then
                dataoff = 0
                GoTo MM2end
            End If
        Loop Until wRecode = ","
        dataoff = 1
        GoTo MM2end
' Shared error tail: the message and line number are followed by "<-->" and the raw record, the
' error is counted and reading resumes with the next record.
MM2next453:

        wRecode = UpgradeUtility.ResourcesGetString(11117) & " " & Str(lineno)
MM2end1:
        wRecode = wRecode & "<-->" & worg
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MM2")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(wRecode)
        ConvertErr = ConvertErr + 1
        GoTo MM2end
MENnext1:
        wRecode = UpgradeUtility.ResourcesGetString(11118) & " " & Str(lineno)
        GoTo MM2end1
MENnext:
        GoTo GetMENnext
MM2end:
        GoTo GetMENnext0
' A runtime error restores the default cursor, shows the error text and ends the conversion with
' the default False result.
errexit:
        Cursor.Current = Cursors.Default
        wRecode = "Net input of MM2 format " & ErrorToString()
        MsgBox(wRecode, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Exit Function
    End Function

    Public Overrides Sub Initialize()
        FormatName = "MM-2"
        FormatIndex = 22
    End Sub

    ''' <summary>
    ''' Asks whether to write signal names, then writes $NET, one record per run of equal Sig, and
    ''' $END. $NET and $END are written even for an empty list.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean
        Dim i As Integer
        Dim wstr, wstr2, wstr3, wstr4 As String
        Dim wbuf As String
        Dim wsig As String
        Dim wS4 As Int16

        On Error GoTo errexit
        ' wS4 is 1 when names are wanted; otherwise each group starts with four spaces and ';' in
        ' place of a name.
        If MsgBox("信号名を出力しますか？", MsgBoxStyle.YesNo, "確認") = MsgBoxResult.Yes Then
            wS4 = 1
        Else
            wS4 = 0
        End If
        wstr2 = ""
        wstr3 = ""
        ConvertOut.WriteLine("$NET")
        For i = 0 To data.Count - 1
            Dim wdata As PINLIST
            wdata = data.Item(i)
            wstr = Trim(wdata.Sig)
            wdata = data.Item(i)
            wbuf = Trim(wdata.Ref)
            wdata = data.Item(i)
            wsig = Trim(wdata.Tan)
            ' A change of Sig flushes the line built so far and starts a new one with "name;" or "
            ' ;".
            If wstr <> wstr2 Then
                wstr2 = wstr
                If wstr3 <> "" Then
                    ConvertOut.WriteLine(wstr3)
                End If
                If wS4 <> 0 Then
                    wstr3 = wstr & ";"
                Else
                    wstr3 = "    ;"
                End If
            End If
            wstr4 = wbuf + "-" + wsig
            ' A line wraps once adding the next pair would pass 70 characters, but only if it
            ' already holds a pair, that is, it does not end in ';' or a space. It is written with
            ' a trailing comma, which Convert reads as a continuation. The new line is indented by
            ' the name length plus one, or by five spaces. Example: a 66-character line plus
            ' "R451-1" is 72, so it wraps.
            If Len(wstr3) + Len(wstr4) > 70 And Right(wstr3, 1) <> " " And Right(wstr3, 1) <> ";" Then
                ConvertOut.WriteLine(wstr3 & ",")
                If wS4 <> 0 Then
                    wstr3 = Space(Len(wstr) + 1)
                Else
                    wstr3 = "     "
                End If
            End If
            ' Pairs are joined by commas, except directly after ';' or the indent.
            If Right(wstr3, 1) <> " " And Right(wstr3, 1) <> ";" Then
                wstr3 = wstr3 & "," & wstr4
            Else
                wstr3 = wstr3 & wstr4
            End If
        Next
        ' The last group is still held in wstr3 after the loop and is flushed here.
        If wstr3 <> "" Then
            ConvertOut.WriteLine(wstr3)
        End If
        ConvertOut.WriteLine("$END")
        Exit Function
errexit:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "MM2 エラ－")
    End Function

    ''' <summary>
    ''' Help text for this format: the title, a template of the record layout, notes on spacing and
    ''' continuation, and a concrete $NET example with an unnamed net and both continuation forms, a
    ''' trailing comma and a leading comma.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim wStr As New List(Of String)
        wStr.Add(Title())
        wStr.Add("")
        wStr.Add("")
        wStr.Add(Space(10) & "＄ＮＥＴ")
        wStr.Add(Space(10) & "信号名△；参照名－端子番号，参照名－端子番号，参照名－端子番号，")
        wStr.Add(Space(10) & "△△△△△参照名－端子番号，参照名－端子番号")
        wStr.Add(Space(10) & "△△△△；参照名－端子番号，参照名－端子番号，参照名－端子番号")
        wStr.Add(Space(10) & "△△△△△，参照名－端子番号，参照名－端子番号")
        wStr.Add(Space(10) & "＄ＥＮＤ")
        wStr.Add(" ")
        wStr.Add(Space(10) & "$NETの行は無くてもフォ－マット指定で処理出来ます。")
        wStr.Add(Space(10) & "信号名が存在しない場合はＵＮ１、ＵＮ２、・・・・という信号名になります。")

        wStr.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        wStr.Add(Space(10) & "最後に"",""が有ると次のデ－タは継続とみなします。")
        wStr.Add(Space(10) & "また最初に"",""が有ると前のデ－タの継続とみなします。")
        wStr.Add(" ")
        wStr.Add(" ")
        wStr.Add(Space(10) & "$NET")
        wStr.Add(Space(10) & "    ;C1-2,C3-2,C4-2,C5-1,C7-1,C8-2,")
        wStr.Add(Space(10) & "     C9-1,C9-2,C10-1")
        wStr.Add(Space(10) & "VCC ;IC1-1,IC6-6,R451-1")
        wStr.Add(Space(10) & "     ,IC1-3,IC6-6,R452-1")
        wStr.Add(Space(10) & "    ;C116-1,IC4-1")
        wStr.Add(Space(10) & "$END")
        Return wStr
    End Function
End Class
