' Converts netlists between two vendor text formats (P-CAD ASCII and Protel) and one shared record
' form. Each class derives from _Format, which supplies the output writers, the counters and
' GetRecode. Convert reads the input line by line with GetRecode and writes a "CADNES,..." header
' line to ConvertOut. It then writes one "signal reference pin" line per connection, counting them
' in ConvertData. Problems go to ConvertEOut, counted in ConvertErr; the first one also writes a
' header with the input name and date. PutDatas goes the other way, turning PINLIST records back
' into the vendor syntax.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.UpgradeUtility
Public Class PCAD_ASC
    Inherits _Format

    Public Overrides Sub Initialize()
        '入出力用のフォーマット名称
        FormatName = "P-CAD Ascii"
        'フォーマットタイプ
        FormatIndex = 53
    End Sub

    ''' <summary>
    ''' Help text: a template with placeholders followed by a filled example, each body line
    ''' indented by ten spaces.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title)
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "{COMPONENT PELRANO.PCB")
        Sample.Add(Space(10) & "  {ENVIRONMENT PELRANO.SCH}")
        Sample.Add(Space(10) & "  {DETAIL")
        Sample.Add(Space(10) & "    {SUBCOMP")
        Sample.Add(Space(10) & "      {I 部品名.PRT 参照名")
        Sample.Add(Space(10) & "        {CN")
        Sample.Add(Space(10) & "        端子番号 信号名")
        Sample.Add(Space(10) & "        端子番号 信号名")
        Sample.Add(Space(10) & "　　　　　　・")
        Sample.Add(Space(10) & "　　　　　　・")
        Sample.Add(Space(10) & "        }")
        Sample.Add(Space(10) & "      }")
        Sample.Add(Space(10) & "      {I 部品名.PRT 参照名")
        Sample.Add(Space(10) & "        {CN")
        Sample.Add(Space(10) & "        端子番号 信号名")
        Sample.Add(Space(10) & "        端子番号 信号名")
        Sample.Add(Space(10) & "　　　　　　・")
        Sample.Add(Space(10) & "　　　　　　・")
        Sample.Add(Space(10) & "        }")
        Sample.Add(Space(10) & "      }")
        Sample.Add(Space(10) & "    }")
        Sample.Add(Space(10) & "  }")
        Sample.Add(Space(10) & "}")
        Sample.Add(Space(10) & "")
        Sample.Add(Space(10) & "")
        Sample.Add(Space(10) & "")
        Sample.Add(Space(10) & "{COMPONENT PELRANO.PCB")
        Sample.Add(Space(10) & "  {ENVIRONMENT PELRANO.SCH}")
        Sample.Add(Space(10) & "  {DETAIL")
        Sample.Add(Space(10) & "    {SUBCOMP")
        Sample.Add(Space(10) & "      {I 100F2D222.PRT C103")
        Sample.Add(Space(10) & "        {CN")
        Sample.Add(Space(10) & "        1     GND")
        Sample.Add(Space(10) & "        2     VCC")
        Sample.Add(Space(10) & "        }")
        Sample.Add(Space(10) & "      }")
        Sample.Add(Space(10) & "      {I MPZ1608.PRT C56")
        Sample.Add(Space(10) & "        {CN")
        Sample.Add(Space(10) & "        1     GND")
        Sample.Add(Space(10) & "        2     VCC")
        Sample.Add(Space(10) & "        }")
        Sample.Add(Space(10) & "      }")
        Sample.Add(Space(10) & "    }")
        Sample.Add(Space(10) & "  }")
        Sample.Add(Space(10) & "}")
    End Function

    ''' <summary>
    ''' Writes one "{I" part block per reference, with a "pin signal" line per record inside it.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        '部品ごとにPutする
        On Error GoTo PRTERR
        ' A new part block opens each time the trimmed Ref differs from the previous record's.
        ' Records for one reference must therefore be adjacent after Srtref, or that reference is
        ' split over several blocks.
        Srtref(data)
        ' The outer header is fixed, and every part gets the same part name PART_NAME1.PRT; only
        ' the reference comes from the data.
        ConvertOut.WriteLine("{COMPONENT PELRANO")
        ConvertOut.WriteLine("  {ENVIRONMENT PELRANO}")
        ConvertOut.WriteLine("  {DETAIL")
        ConvertOut.WriteLine("    {SUBCOMP")

        Dim ref_left As String = ""
        Dim outs As String = ""
        Dim refs As String = ""
        Dim i As Integer
        Dim j As Int16
        Dim outs1 As String
        For i = 0 To data.Count - 1
            ref_left = Trim(data.Item(i).Ref)
            If ref_left <> refs Then
                ' refs starts empty, so the first part opens without closing a previous block.
                If refs <> "" Then
                    ConvertOut.WriteLine("        }")
                    ConvertOut.WriteLine("      }")
                End If

                refs = ref_left
                ConvertOut.WriteLine("      {I PART_NAME1.PRT " & Trim(data.Item(i).Ref))
                ConvertOut.WriteLine("        {CN")
            End If

            ' The pin is padded to six characters before the separating space, so "1" gives "
            ' 1      GND"; pins of six or more characters are written unpadded.
            outs1 = Trim(data.Item(i).Tan)
            If Len(outs1) < 6 Then
                j = 6 - Len(outs1)
                outs1 = outs1 & Space(j)
            End If
            Dim netn As String = Trim(data.Item(i).Sig)
            outs = "        " & outs1 & " " & netn
            ConvertOut.WriteLine(outs)

        Next

        ' Closes the last pin and part blocks, then the SUBCOMP, DETAIL and COMPONENT blocks
        ' opened above.
        ConvertOut.WriteLine("        }")
        ConvertOut.WriteLine("      }")
        ConvertOut.WriteLine("    }")
        ConvertOut.WriteLine("  }")
        ConvertOut.WriteLine("}")

        Exit Function
' A runtime error anywhere above shows the message and leaves the function, so the closing braces
' are not written.
PRTERR:   'ラベル行
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "P-CAD Ascii ERROR")
    End Function
    ''' <summary>
    ''' Label-driven reader. PCR1 skips lines until a "{I" part line and takes its reference. PCR2
    ''' then collects "pin signal" lines until "}". Records are buffered, sorted and written only
    ''' once input ends.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        '入出力のフォーマットによって記述すること
        'データの取り込みAll
        Dim datas As New List(Of PINLIST)
        On Error GoTo CAPERR
        Dim seq As Integer = 0
        Dim refs As String = ""
        ConvertData = 0   '有効データのカウント
        ConvertErr = 0
        datas.Clear()
        Dim recodes As String
        Dim p1 As Int16
        Dim inlines As String
        recodes = "CADNES,P-CAD Ascii netlist"
        ConvertOut.WriteLine(recodes)
PCR1:   '
        ' A nonzero p1 ends reading. With no records counted, only a message is shown and nothing
        ' follows the header line; otherwise the buffered records are sorted and written.
        recodes = GetRecode(p1)
        If p1 <> 0 Then
            If ConvertData = 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))   ' See 2.4.9
            Else
                GoTo PCBO2
            End If
            Exit Function
        End If
        recodes = Trim(recodes)
        If recodes = "" Then
            GoTo PCR1
        End If
        inlines = recodes

        seq = seq + 1
        '部品はじめ
        If Left(recodes, 2) <> "{I" Then
            GoTo PCR1
        End If
        If (Len(recodes) < 4) Then
            GoTo EE10
        End If
        ' The reference is the last space-separated word. For "{I 100F2D222.PRT C103", stripping
        ' "{I" gives "100F2D222.PRT C103", InStrRev finds the space at 14, and refs becomes
        ' "C103". A line with a single word has no space and is logged as an error.
        recodes = Trim(Right(recodes, Len(recodes) - 2))
        Dim pos1 As Integer
        pos1 = InStrRev(recodes, " ")
        If pos1 < 1 Then
            GoTo EE10
        End If
        refs = Trim(Right(recodes, Len(recodes) - pos1))
        '
        Dim tan As String = ""
        Dim sig As String = ""
        Dim c As PINLIST
PCR2:   '
        recodes = GetRecode(p1)
        If p1 <> 0 Then
            If ConvertData = 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))   ' See 2.4.9
            Else
                GoTo PCB3
            End If
            Exit Function
        End If
        recodes = Trim(recodes)
        If recodes = "" Then
            GoTo PCR2
        End If
        inlines = recodes

        seq = seq + 1
        ' This "}" closes the "{CN" list. The following "}" that closes the part block starts no
        ' "{I", so PCR1 skips it.
        If recodes = "}" Then
            GoTo PCR1
        ElseIf recodes = "{CN" Then
            GoTo PCR2
        Else
            ' The line is split at its first space: "1     GND" gives pos1 = 2, tan = "1" and sig
            ' = "GND". After Trim a space cannot be first, so pos1 < 2 only catches a line with no
            ' space.
            pos1 = InStr(recodes, " ")
            If pos1 < 2 Or Len(recodes) < 3 Then
                GoTo EE10
            End If
            tan = Left(recodes, pos1 - 1)   '端子記号
            sig = Trim(Right(recodes, Len(recodes) - pos1))   '信号名
            c = New PINLIST(sig, refs, tan)
            datas.Add(c)
            ConvertData = ConvertData + 1
            ' A signal that still holds a space after the split is kept and counted, but the line
            ' is also logged with its sequence number.
            If InStr(sig, " ") > 0 Then
                recodes = ResourcesGetString(8474) & " " & Str(seq) & "<-->" & inlines
                GoTo EE1
            End If
        End If
        GoTo PCR2
PCB3:
PCBO2:
        ' Sorting is skipped for a single record. Each record is then written as "signal ref pin",
        ' e.g. "GND C103 1".
        If ConvertData > 1 Then
            PinSort(datas)
        End If
        For pos1 = 0 To ConvertData - 1
            inlines = Trim(datas.Item(pos1).Sig) & " " & Trim(datas.Item(pos1).Ref) & " " & Trim(datas.Item(pos1).Tan)
            ConvertOut.WriteLine(inlines)
        Next
        Exit Function
        '
EE10:
        recodes = ResourcesGetString(11118) & " " & Str(seq)
EE1:
        ' The log header is written only before the first problem, because ConvertErr is still
        ' zero then.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
            ConvertEOut.WriteLine(ResourcesGetString(2395) & "P-CAD Ascii")     'フォーマットタイプ %1 でした  See 2.4.8
            ConvertEOut.WriteLine(" ")
        End If
        '
        ConvertEOut.WriteLine(recodes)
        ConvertErr = ConvertErr + 1
        '
        inlines = Trim(inlines)
        ' inlines holds the offending line, which decides where reading resumes. After a bad "{I"
        ' line, control returns to PCR1, so that part's pin lines are skipped rather than credited
        ' to the previous reference.
        If Left(inlines, 2) = "{I" Then
            GoTo PCR1
        End If
        GoTo PCR2
CAPERR:   'ラベル行
        ' A runtime error resets the cursor, shows the message, and Resume Next continues with the
        ' statement after the one that failed.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        '６２号エラーメッセージ
GAMENN: '失敗
        recodes = "Net input of " & "P-CAD Ascii format " & ErrorToString()
        MsgBox(recodes, MsgBoxStyle.OkOnly, ResourcesGetString(1562))   ' See 2.4.9
        Resume Next
    End Function
End Class

''' <summary>
''' Protel input lists parts in "[ ... ]" blocks and nets in "( ... )" blocks; only the net blocks
''' are read.
''' </summary>
Public Class Protel
    Inherits _Format

    Public Overrides Sub Initialize()
        '入出力用のフォーマット名称
        FormatName = ResourcesGetString(2433) 'プロテル
        'フォーマットタイプ
        FormatIndex = 28
    End Sub

    ''' <summary>
    ''' Help text: template, format notes, then a short example with one part block and two net
    ''' blocks.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title)
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "［")
        Sample.Add(Space(10) & "参照名")
        Sample.Add(Space(10) & "部品情報")
        Sample.Add(Space(10) & "］")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & "［")
        Sample.Add(Space(10) & "参照名")
        Sample.Add(Space(10) & "部品情報")
        Sample.Add(Space(10) & "］")
        Sample.Add(Space(10) & "(")
        Sample.Add(Space(10) & "信号名")
        Sample.Add(Space(10) & "参照名△－△端子番号")
        Sample.Add(Space(10) & "参照名△－△端子番号")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & ")")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & "(")
        Sample.Add(Space(10) & "信号名")
        Sample.Add(Space(10) & "参照名△－△端子番号")
        Sample.Add(Space(10) & "参照名△－△端子番号")
        Sample.Add(Space(10) & "    ・")
        Sample.Add(Space(10) & " ")
        Sample.Add(Space(10) & "空白又はタブコードは無くても、２つ以上有ってもかまいません。")
        Sample.Add(Space(10) & "参照名、端子番号はハイフン' - 'で区切られていなければなりません。")
        Sample.Add(Space(10) & "部品情報は無視されます。 ")
        Sample.Add(Space(10) & " ")
        Sample.Add(Space(10) & "[")
        Sample.Add(Space(10) & "U33")
        Sample.Add(Space(10) & "SOP300 -16")
        Sample.Add(Space(10) & "NU 74HC139 SOP")
        Sample.Add(Space(10) & "]")
        Sample.Add(Space(10) & "(")
        Sample.Add(Space(10) & "S0001")
        Sample.Add(Space(10) & "CN03 -5")
        Sample.Add(Space(10) & "U07 -7")
        Sample.Add(Space(10) & "C03 -1")
        Sample.Add(Space(10) & ")")
        Sample.Add(Space(10) & "(")
        Sample.Add(Space(10) & "S0002")
        Sample.Add(Space(10) & "U07 -41")
        Sample.Add(Space(10) & "U22 -11")
        Sample.Add(Space(10) & "U1 -1")
        Sample.Add(Space(10) & ")")
    End Function

    ''' <summary>
    ''' Writes one "(" block per signal: the signal name, then a "ref-pin" line per record. There is
    ''' no sorting here, so records of one signal must already be adjacent or the signal repeats in
    ''' several blocks.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        '部品ごとにPutする
        On Error GoTo PRTERR

        Dim ref_left As String = ""
        Dim outs As String = ""
        Dim netn As String
        Dim ref_name As String
        Dim tan_name As String
        Dim i As Integer
        For i = 0 To data.Count - 1
            netn = Trim(data.Item(i).Sig)
            ref_name = Trim(data.Item(i).Ref)
            tan_name = Trim(data.Item(i).Tan)
            If netn <> ref_left Then
                ' outs stays empty only until the first record is written, so a ")" is emitted
                ' only once a block is open; empty data produces no output at all.
                If outs <> "" Then
                    ConvertOut.WriteLine(")")
                End If
                ConvertOut.WriteLine("(")
                outs = netn
                ConvertOut.WriteLine(outs)
                ref_left = netn
            End If
            outs = ref_name & "-" & tan_name
            ConvertOut.WriteLine(outs)

        Next
        If outs <> "" Then
            ConvertOut.WriteLine(")")
        End If
        Exit Function
PRTERR:   'エラー時の処理
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "プロテル フォーマット出力エラ－")
    End Function
    ''' <summary>
    ''' Three read states. PCR1 waits for a "(" line, PCR2 takes the next non-blank line as the net
    ''' name, and PCR3 reads "ref-pin" lines until ")". Each pin is written immediately, unsorted.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        '入出力のフォーマットによって記述すること
        'データの取り込みAll
        On Error GoTo CPRERR
        Dim netname As String
        Dim g20 As Int16
        Dim p1 As Int16
        Dim seq As Integer = 0
        Dim begin As Int16
        Dim recodes As String
        Dim inline As String
        Dim inn As String
        Dim tan_name, ref_name, net_name As String
        ConvertData = 0   '有効データのカウント
        ConvertErr = 0
        begin = 0
        recodes = "CADNES,PROTEL netlist"
        ConvertOut.WriteLine(recodes)
PCR1:
        recodes = GetRecode(g20)
        If g20 <> 0 Then
            ' begin is set after the first record read, so the no-data message appears only for
            ' completely empty input. End of input inside a net block ends normally.
            If begin = 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))   ' See 2.4.9
            End If
            Exit Function
        End If
        '
        seq = seq + 1
        begin = 1
        recodes = Tabsp(recodes)
        ' Anything other than exactly "(" is skipped, including whole "[ ... ]" part blocks.
        If recodes = "" Or recodes <> "(" Then
            GoTo PCR1
        End If
PCR2:
        '"("が見つかる
        recodes = GetRecode(g20)
        If g20 <> 0 Then
            Exit Function   'complete
        End If
        seq = seq + 1
        '
        recodes = Tabsp(recodes)
        If recodes = "" Then
            GoTo PCR2
        End If
        inline = recodes
        netname = recodes
        ' A net name containing a space is logged, but it is still used for the pins that follow.
        If InStr(netname, " ") > 0 Then
            inn = ResourcesGetString(8474) & " " & Str(seq) & "<-->" & inline
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "PROTEL")     'フォーマットタイプ %1 でした  See 2.4.8
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(inn)
            ConvertErr = ConvertErr + 1
        End If
PCR3:
        recodes = GetRecode(g20)
        If g20 <> 0 Then
            Exit Function   'complete
        End If
        '終了のチェック
        seq = seq + 1
        '
        recodes = Tabsp(recodes)
        If recodes = "" Then
            GoTo PCR3
        End If
        If recodes = ")" Then
            GoTo PCR1
        End If
        inline = recodes
        ref_name = ""
        tan_name = ""
        ' The line is split at the first hyphen, then the pin is cut at its first space. "U07 -41"
        ' gives p1 = 5, ref_name "U07" and tan_name "41", written as "S0002 U07 41".
        p1 = InStr(recodes, "-")
        ' A missing or leading hyphen, or a hyphen as the last character, is logged via CAY1 and
        ' reading continues with the next pin line.
        If p1 <= 1 Then
            GoTo CAY1
        End If
        ref_name = Trim(Left(recodes, p1 - 1)) '参照名
        If Len(recodes) = p1 Then
            GoTo CAY1
        End If
        inn = Right(recodes, Len(recodes) - p1)
        recodes = Trim(inn)
        '
        p1 = InStr(recodes, " ")
        If p1 > 0 Then
            recodes = Trim(Left(recodes, p1 - 1))
        End If
        tan_name = Trim(recodes)
        net_name = netname & " " & ref_name & " " & tan_name
        ConvertOut.WriteLine(net_name)
        ConvertData = ConvertData + 1   '有効データのカウント
        ' These checks run after the line is already written and counted, so flagged lines still
        ' appear in the output. For example, "U1 -1-2" yields pin "1-2" and is logged by the
        ' hyphen check.
        If InStr(ref_name, " ") > 0 Then
            inn = "参照名に空白があります。　エラー 行番号 " & Str(seq) & "<-->" & inline
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "PROTEL")     'フォーマットタイプ %1 でした  See 2.4.8
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(inn)
            ConvertErr = ConvertErr + 1
        End If
        If InStr(tan_name, " ") > 0 Then
            inn = "端子名に空白があります。　エラー 行番号 " & Str(seq) & "<-->" & inline
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "PROTEL")     'フォーマットタイプ %1 でした  See 2.4.8
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(inn)
            ConvertErr = ConvertErr + 1
        End If
        If InStr(tan_name, "-") > 0 Then
            inn = ResourcesGetString(8474) & " " & Str(seq) & "<-->" & inline
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "PROTEL")     'フォーマットタイプ %1 でした  See 2.4.8
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(inn)
            ConvertErr = ConvertErr + 1
        End If
        GoTo PCR3
CAP2:   '行でエラー
        recodes = recodes & "<->" & inline
CAP1:
        '行エラー
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())      '[%1::"
            ConvertEOut.WriteLine(ResourcesGetString(2395) & "PROTEL")     'フォーマットタイプ %1 でした  See 2.4.8
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(recodes)
        ConvertErr = ConvertErr + 1
        GoTo PCR3
        '
CAY1:   '部品でエラー
        recodes = ResourcesGetString(11118) & " " & Str(seq)
        GoTo CAP2
        '
        '
CPRERR:   'ラベル行
        ' Unlike the P-CAD reader, a runtime error here ends the conversion after the message.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        recodes = "Net input of PROTEL format " & ErrorToString()
        MsgBox(recodes, MsgBoxStyle.OkOnly, ResourcesGetString(1562))   ' See 2.4.9
        Exit Function
    End Function

End Class
