' Reads and writes a COMPUTER VISION netlist, whose lines hold a four-digit sequence number, a
' signal name and REF-pin entries. Convert writes a title line, then reads records through
' GetRecode. It recognises a new net by a four-digit number followed by a space; any other line
' continues the previous net, with the net name kept in PIN. The c2 flag marks a line that follows
' a trailing ",". PutDatas numbers the runs of same-signal PINLIST entries and wraps them at 70
' columns. Errors go to ConvertEOut, which gets a header before the first error.
Imports Common
Imports Microsoft.VisualBasic.Compatibility

Public Class Computer_Vision
    Inherits _Format

    ''' <summary>
    ''' Registers this format under index 0.
    ''' </summary>
    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(1918)
        FormatIndex = 0               'index
    End Sub

    ''' <summary>
    ''' Writes one numbered line group per run of adjacent entries with the same Sig. Nets have no
    ''' closing mark, and any exception makes the method return False without a message.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        Dim n As Short = 1
        Dim m1, m2, m3, REF As String
        Dim sig As String = ""
        Dim buf As String = ""
        Try

            '信号,端子,部品
            For Each item As Common.PINLIST In data
                m1 = item.Sig.Trim
                REF = item.Ref.Trim
                m3 = item.Tan.Trim
                If m1 <> sig Then
                    If buf <> "" Then
                        'ライン毎の出力
                        ConvertOut.WriteLine(buf)
                    End If

                    ' For n = 2 and "VCC", "0002 VCC " (9 characters) is padded to 15, so entries
                    ' start in column 16.
                    buf = VB6.Format(n, "0000") & " " & m1 & " "
                    If Len(buf) < 15 Then buf &= Space(15 - Len(buf))
                    n += 1
                    sig = m1
                End If

                m2 = REF & "-" & m3

                'バッファーの長さが>70なら、あらたにバッファーを設ける
                If Len(buf) + Len(m2) + If(Right(buf, 1) <> " ", 1, 0) > 70 And Right(buf, 1) <> " " Then
                    ConvertOut.WriteLine(buf & ",")
                    buf = Space(15)
                End If

                ' Entries are separated by a single space, added only when the buffer does not
                ' already end in one.
                If Right(buf, 1) <> " " Then
                    buf &= " "
                End If
                buf = buf & m2
            Next

            ConvertOut.WriteLine(buf)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns help text describing the numbered layout, the optional spaces around "-" and the
    ''' optional trailing ",", followed by an example.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim lst As New List(Of String)

        lst.Add(Title())
        lst.Add("")
        lst.Add("")
        lst.Add(Space(10) & "４桁のシ－ケンス番号△信号名△△△参照名－端子番号△参照名－端子番号，")
        lst.Add(Space(10) & "△△△△△△△△△△△信号名△△△参照名－端子番号△参照名－端子番号")
        lst.Add(" ")
        lst.Add(Space(10) & "                      ※△ 空白 又はタブ")
        lst.Add(" ")
        lst.Add(Space(10) & """ - ""の両側に空白が有ってもかまいません。")
        lst.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなしますが無くても可。")
        lst.Add(" ")
        lst.Add(Space(10) & "0001 S0001     IC1-7  R2-2")
        lst.Add(Space(10) & "0002 VCC       U6-4   R1-2  IC8-1,")
        lst.Add(Space(10) & "               R2-2   R1-1")
        lst.Add(Space(10) & "0003 S0002     U5-2 C8-1 U6-5")
        lst.Add(Space(10) & "               CI2-2 R1-5")
        Return lst
    End Function

    ''' <summary>
    ''' Parses numbered net lines into "signal reference pin" lines. It returns True at end of input
    ''' if any non-blank line was read, and False on a runtime error.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrEND
        Dim c1, c2 As Short
        Dim rec, SIG As String
        Dim no As Integer = 0
        Dim flag1, pt As Short
        Dim Rdatas, REF As String
        Dim SS1 As String
        Dim PIN As String = ""
        Dim eofFlag As Short

        ConvertData = 0               'データ数
        ConvertErr = 0                'エラ－数
        c1 = 0
        c2 = 0

        rec = "CADNES,COMPUTER VISION netlist"                        'ファイルタイトル
        ConvertOut.WriteLine(rec)

LOOP1:  '   /*** １レコ－ド作成 ***/
        rec = GetRecode(eofFlag)

        ' End of file returns True, or shows the message and returns False if no non-empty line
        ' was read.
        If eofFlag <> 0 Then                'END OF FILE
            If c1 = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                Return False
            End If
            Return True
        End If

        Rdatas = rec                'オリジナル部品名称 Save
        If rec = "" Then GoTo LOOP1
        c1 = 1                     'ネットデ－タが有ると 1
        no += 1                   'データ行カウントアップ
        rec = Tabsp(rec)

        If rec = "" Then GoTo LOOP1

        ' After a trailing "," the line holds only REF-pin entries, and the sequence-number check
        ' is skipped.
        If c2 <> 0 Then GoTo LOOP2


        '****NUMBER CHK

        'SEQ.NUMBER
        flag1 = InStr(rec, " ")
        If flag1 >= 1 Then
            ' Only a first token of exactly four digits opens a new net. Any other line, including
            ' one with no space, is parsed as entries under the net name still in PIN.
            If flag1 <> 5 Then GoTo LOOP2
            pt = 1
            Do
                If Mid(rec, pt, 1) < "0" Or Mid(rec, pt, 1) > "9" Then GoTo LOOP2
                pt += 1
            Loop Until pt > 4

            PIN = ""
            If flag1 > 1 Then
                ' SIG briefly holds the sequence number, but LOOP2 clears it before use.
                SIG = Trim(Left(rec, flag1 - 1))
                If Len(rec) = flag1 Then GoTo ERR1
                rec = Right(rec, Len(rec) - flag1)
                rec = Trim(rec)
                flag1 = InStr(rec, " ")
                If flag1 >= 1 Then
                    If flag1 > 1 Then
                        ' The token after the sequence number is the net name, kept in PIN for
                        ' this line and any continuation lines.
                        PIN = Trim(Left(rec, flag1 - 1))
                        If InStr(PIN, " ") > 0 Then
                            SS1 = UpgradeUtility.ResourcesGetString(8474) & " " & Str(no) & "<-->" & Rdatas
                            If ConvertErr = 0 Then
                                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "COMPUTER VISION")
                                ConvertEOut.WriteLine("")
                            End If
                            ConvertEOut.WriteLine(SS1)
                            ConvertErr += 1                 'エラ－数
                        End If
                        If Len(rec) = flag1 Then GoTo ERR1
                        rec = Right(rec, Len(rec) - flag1)
                        rec = Trim(rec)
                    Else
                        GoTo ERR1
                    End If
                Else
                    GoTo ERR1
                End If
            Else
                GoTo ERR1
            End If
        End If

        '****NEXTLINE CHK
LOOP2:  '   /*** 部品データが複数行に渡る時 ***/
        ' Each pass takes one REF-pin entry. For "VCC       U6-4   R1-2  IC8-1," the passes write
        ' "VCC U6 4" and "VCC R1 2". The last entry "1," loses its comma, which sets up a
        ' continuation.
        REF = ""
        SIG = ""
        'reference name
        flag1 = InStr(rec, "-")
        If flag1 >= 1 Then
            If flag1 > 1 Then
                REF = Trim(Left(rec, flag1 - 1))
            Else
                ' An entry starting with "-" has no reference and is reported through ERRTAN.
                SS1 = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & PIN & vbCr & Str(no)
                GoTo ERRTAN
            End If

            ' A "-" at the end of the text has no pin after it.
            If Len(rec) = flag1 Then
                SS1 = UpgradeUtility.ResourcesGetString(5444) & " REF= " & REF & vbCr & Str(no)
                GoTo ERRTAN

            End If
            ' Trimming after "-" is what lets spaces appear on either side of the dash.
            rec = Right(rec, Len(rec) - flag1)
            rec = Trim(rec)
            flag1 = InStr(rec, " ")
            ' With no space left this is the last entry. A trailing comma is split off into rec so
            ' that the checks below see the continuation.
            If flag1 < 1 Then
                SIG = Trim(rec)

                If SIG = "" Or SIG = "," Then GoTo ERR2
                If Right(SIG, 1) = "," Then
                    SIG = Left(SIG, Len(SIG) - 1)
                    rec = ","
                Else
                    rec = ""
                End If

            Else
                SIG = Trim(Left(rec, flag1 - 1))
                If SIG = "" Then GoTo ERR2
                rec = Right(rec, Len(rec) - flag1)
                rec = Trim(rec)
            End If


            ' A second "-" inside the pin is rejected and no connection line is written.
            If InStr(SIG, "-") > 0 Then
                SS1 = UpgradeUtility.ResourcesGetString(5444) & " REF= " & REF & vbCr & Str(no)
                GoTo ERRTAN
            Else
                SS1 = PIN & " " & REF & " " & SIG
                ConvertOut.WriteLine(SS1)
                ConvertData += 1                    'データ数
                ' The connection line is already written; a space inside REF or SIG only logs an
                ' error for each field.
                If InStr(REF, " ") > 0 Then
                    SS1 = UpgradeUtility.ResourcesGetString(8475) & " " & Str(no) & "<-->" & Rdatas & vbCr & " REF= " & REF
                    SS1 += "<-->" & Rdatas
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "COMPUTER VISION")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(SS1)
                    ConvertErr += 1                 'エラ－数
                End If
                If InStr(SIG, " ") > 0 Then
                    SS1 = UpgradeUtility.ResourcesGetString(8476) & " " & Str(no) & "<-->" & Rdatas & vbCr & " REF = " & REF & " PIN = (" & SIG & ")"
                    SS1 += "<-->" & Rdatas
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "COMPUTER VISION")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(SS1)
                    ConvertErr += 1                 'エラ－数
                End If

            End If
            ' An empty remainder ends the net. A "," remainder makes the next line continue it,
            ' and anything else is another entry on this line.
            If rec = "" Then     'r=end of record
                c2 = 0
                GoTo LOOP1
            End If
            If rec = "," Then                'Nextrecord
                c2 = 1
                GoTo LOOP1
            End If
            GoTo LOOP2            'つぎの登録部品
        Else
            GoTo ERR2
        End If
' ERR1 reports a bad header and ERR2 a missing or empty entry. ERR1_ resets c2, so the line after
' an error is read as a possible new net, then logs the message with the raw line and reads on.
ERR1:   '   /*** エラー表示 ***/
        rec = UpgradeUtility.ResourcesGetString(11117) & " " & Str(no)
ERR1_:  '    '着地点 ***
        c2 = 0
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "COMPUTER VISION")
            ConvertEOut.WriteLine("")
        End If
        rec = rec & "<-->" & Rdatas
        ConvertEOut.WriteLine(rec)
        ConvertErr += 1                 'エラ－数
        GoTo LOOP1
ERR2:
        rec = UpgradeUtility.ResourcesGetString(11118) & " " & Str(no)
        GoTo ERR1_

ERRTAN:
        rec = SS1
        GoTo ERR1_

' A runtime error restores the default cursor, shows the error text and ends the conversion with
' False.
ErrEND:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        rec = "Net input of COMPUTER VISION format: " & ErrorToString()
        MsgBox(rec, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Return False
    End Function

End Class
