' Converts a CALAY netlist into lines of signal, reference and pin, and writes such a netlist back
' out. Convert writes a title line, then reads records one at a time through GetRecode. A net that
' is not closed by ";" carries over to the next record through the c2 flag, and the net name stays
' in PIN. Bad lines go to ConvertEOut, which gets a header before its first error. PutDatas does
' the reverse: it groups adjacent PINLIST entries by signal. Flg90 selects the "90" variant, which
' puts an apostrophe before each pin number.
Imports Common

Public Class Calay
    Inherits _Format

    ''' <summary>
    ''' Non-zero selects the "90" variant; Initialize, PutDatas and Sample all read it.
    ''' </summary>
    Private Flg90 As Integer

    ''' <summary>
    ''' The flag is stored before Initialize is called because Initialize reads it to choose the
    ''' format name and index.
    ''' </summary>
    Sub New(Optional ByVal Flg As Integer = 0)
        Flg90 = Flg
        Call Initialize()
    End Sub

    ''' <summary>
    ''' Parses records shaped like "/N0001 Q1('A6)R2('2);" and writes one "signal reference pin"
    ''' line per REF(pin) group. It returns False both at end of input and on a runtime error.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrEND
        Dim c1, c2 As Short
        Dim rec, SIG As String
        Dim no As Integer = 0
        Dim flag1, eofFlag As Short
        Dim Rdatas, REF As String
        Dim SS1 As String
        Dim PIN As String = ""

        ' ConvertData counts written connection lines and ConvertErr counts logged errors; the
        ' error header is keyed off ConvertErr being 0.
        ConvertData = 0               'データ数
        ConvertErr = 0                'エラ－数
        c1 = 0
        c2 = 0

        rec = "CADNES,CALAY netlist"                        'ファイルタイトル
        ConvertOut.WriteLine(rec)

LOOP1:  '   /*** １レコ－ド作成 ***/
        ' c1 becomes 1 once a non-blank line is seen, so the end-of-file message box appears only
        ' for input with no data at all.
        rec = GetRecode(eofFlag)

        If eofFlag <> 0 Then                'END OF FILE
            If c1 = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            End If
            Return False
        End If

        ' The raw line is kept so that error messages can quote it after rec has been cut apart.
        Rdatas = rec                'オリジナル部品名称 Save
        If rec = "" Then GoTo LOOP1
        c1 = 1                     'ネットデ－タが有ると 1
        no += 1                   'データ行カウントアップ
        rec = Tabsp(rec)

        If rec = "" Then GoTo LOOP1

        ' c2 is 1 when the previous line ended with ",". Such a line holds only REF(pin) groups
        ' and reuses the net name already in PIN.
        If c2 <> 0 Then GoTo LOOP3

        PIN = ""
        REF = ""
        SIG = ""
        ' The text before the first space is the net name, kept in PIN. A line with no space, or
        ' one starting with a space, goes to ERR1.
        flag1 = InStr(rec, " ")
        If flag1 >= 1 Then
            If flag1 > 1 Then
                PIN = Trim(Left(rec, flag1 - 1))

                '先頭に / があれば外す
                If Left(PIN, 1) = "/" Then
                    PIN = Right(PIN, Len(PIN) - 1)
                End If

                If PIN = "" Then GoTo ERR1
                ' A name with nothing after it has no groups or terminator, so it goes to ERR2.
                If Len(rec) = flag1 Then GoTo ERR2
                rec = Right(rec, Len(rec) - flag1)
                rec = Trim(rec)
            Else
                GoTo ERR1
            End If
        Else
            GoTo ERR1
        End If


' Each pass takes one REF(pin) group. For "Q1('A6)R2('2);" the first pass writes "N0001 Q1 A6" and
' leaves "R2('2);". The second pass writes "N0001 R2 2" and leaves ";".
LOOP3:  '   /*** １つの信号を作成 ***/
        REF = ""
        SIG = ""
        flag1 = InStr(rec, "(")
        If flag1 >= 1 Then   'reference name
            If flag1 > 1 Then
                REF = Trim(Left(rec, flag1 - 1))
            Else
                GoTo ERR2
            End If

            If Len(rec) = flag1 Then GoTo ERR2   ';がない
            rec = Right(rec, Len(rec) - flag1)
            flag1 = InStr(rec, ")")
            If flag1 >= 1 Then
                If flag1 > 1 Then
                    SIG = Trim(Left(rec, flag1 - 1))
                Else
                    ' "()" with an empty pin is reported through ERRTAN, with a message naming the
                    ' reference and line number.
                    SS1 = UpgradeUtility.ResourcesGetString(5444) & " REF= " & REF & vbCr & Str(no)
                    GoTo ERRTAN
                End If

                ' The apostrophe is removed only when something follows it, so a lone "'" stays as
                ' the pin.
                If Len(SIG) > 1 And Left(SIG, 1) = "'" Then
                    SIG = Right(SIG, Len(SIG) - 1)
                End If

                SS1 = PIN & " " & REF & " " & SIG
                ConvertOut.WriteLine(SS1)
                ConvertData += 1                    'データ数

                ' The connection line has already been written; a space inside REF, PIN or SIG
                ' only adds an error entry for each field affected.
                If InStr(REF, " ") > 0 Then
                    SS1 = UpgradeUtility.ResourcesGetString(8475) & " " & Str(no) & "<-->" & Rdatas & vbCr & " REF= " & REF
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CALAY")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(SS1)
                    ConvertErr += 1                 'エラ－数
                End If
                If InStr(PIN, " ") > 0 Then
                    SS1 = UpgradeUtility.ResourcesGetString(8474) & " " & Str(no) & "<-->" & Rdatas
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CALAY")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(SS1)
                    ConvertErr += 1                 'エラ－数
                End If
                If InStr(SIG, " ") > 0 Then
                    SS1 = UpgradeUtility.ResourcesGetString(8476) & " " & Str(no) & "<-->" & Rdatas & vbCr & " REF = " & REF & " PIN = (" & SIG & ")"
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CALAY")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(SS1)
                    ConvertErr += 1                 'エラ－数
                End If

            Else
                GoTo ERR2   ')がない
            End If
            ' Nothing after ")" means there is neither ";" nor "," nor another group, so the line
            ' goes to ERR2.
            If Len(rec) = flag1 Then GoTo ERR2   ';がない
            rec = Right(rec, Len(rec) - flag1)
            rec = Trim(rec)
            If rec = ";" Then
                c2 = 0
                GoTo LOOP1                'RECORD READ
            End If

        Else
            GoTo ERR2   '(がない
        End If


        ' A trailing "," sets c2 so the next line continues this net. Any other remainder goes
        ' back to LOOP3 to parse the next group.
        If rec = "," Then                'Nextrecord
            c2 = 1
            GoTo LOOP1
        End If
        GoTo LOOP3            'つぎの登録部品

' ERR1 marks a net-name error and ERR2 a missing bracket or terminator. Both reach ERR1_, which
' appends the raw line, logs it and goes on to the next line. c2 is left unchanged.
ERR1:   '   /*** エラー表示 ***/
        rec = UpgradeUtility.ResourcesGetString(11117) & " " & Str(no)
ERR1_:  '    '着地点 ***
        rec = rec & "<-->" & Rdatas
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CALAY")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(rec)
        ConvertErr += 1                 'エラ－数
        GoTo LOOP1

ERR2:
        rec = UpgradeUtility.ResourcesGetString(11118) & " " & Str(no)
        GoTo ERR1_

' SS1 already holds the complete message built at the point of failure.
ERRTAN: '端子エラー

        rec = SS1
        GoTo ERR1_

' A runtime error restores the default cursor, shows the error text and ends the conversion with
' False.
ErrEND:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        rec = "Net input for CALAY format: " & ErrorToString()
        MsgBox(rec, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Return False
    End Function

    ''' <summary>
    ''' The 90 variant adds "90" to the format name and uses index 39; the plain format uses index
    ''' 3.
    ''' </summary>
    Overrides Sub Initialize()
        If Flg90 Then
            FormatName = UpgradeUtility.ResourcesGetString(1771) & "90"             'フオ－マット名
            FormatIndex = 39
        Else
            FormatName = UpgradeUtility.ResourcesGetString(1771)                    'フオ－マット名
            FormatIndex = 3
        End If
    End Sub

    ''' <summary>
    ''' Writes one net per run of adjacent entries with the same Sig, so the same signal appearing
    ''' in two separate runs is written as two nets. Each net ends with ";" and long nets wrap with
    ''' ",".
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        On Error GoTo Err_
        Dim flg As Integer
        Dim m1, REF, m3, tan As String
        Dim sig As String = ""
        Dim buf As String = ""
        Dim line As Integer = 0

        '信号,端子,部品
        For flg = line To data.Count - 1
            sig = Trim(data(flg).Sig)
            REF = Trim(data(flg).Ref)
            tan = Trim(data(flg).Tan)
            ' The apostrophe matches the one that Convert strips when reading the 90 variant.
            If Flg90 Then
                tan = "'" & tan
            End If
            ' A new signal closes the previous net with ";" and starts a buffer holding the name
            ' padded to 10 columns.
            If sig <> m1 Then
                m1 = sig
                If buf <> "" Then
                    ConvertOut.WriteLine(buf & ";")
                End If

                ' "VCC" becomes "VCC" plus 7 spaces, so the first group starts in column 11. Names
                ' of 10 or more characters get one space instead.
                If Len(sig) < 10 Then
                    buf = sig & Space(10 - Len(sig))
                Else
                    buf = sig & " "
                End If
            End If

            m3 = REF & "(" & tan & ") "

            ' The line wraps only if it already holds a group. Neither the bare name line nor a
            ' fresh 10-space continuation line (which trims to "") can wrap, so no line is left
            ' empty.
            If Len(buf) + Len(m3) > 70 And Trim(buf) <> sig And Trim(buf) <> "" Then
                ConvertOut.WriteLine(buf & ",")
                buf = Space(10)
            End If

            buf = buf & m3
        Next
        ' Closes the last net. With an empty list the buffer is still "", so a lone ";" is
        ' written.
        ConvertOut.WriteLine(buf & ";")
        Return True
Err_:

        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Calay エラ－")
        Return False
    End Function

    ''' <summary>
    ''' Returns help text showing the layout and an example netlist. The 90 variant shows
    ''' apostrophes before the pin numbers.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim lst As New List(Of String)

        lst.Add(Title())
        lst.Add("")
        lst.Add("")
        If Flg90 Then
            lst.Add(Space(10) & "信号名△参照名（'端子番号）△参照名（'端子番号），")
            lst.Add(Space(10) & "△△△△参照名（'端子番号）△参照名（'端子番号）；")
            lst.Add(" ")
            lst.Add(Space(10) & "信号名と参照名の間のみ一つ以上の空白が必要であとは無くてもかまいません。")
            lst.Add(Space(10) & "次のデ－タに継続しない場合は最後は ""； ""で終わります。")
            lst.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。")
            lst.Add(Space(10) & "信号名の最初の"" /"" は捨てられます｡")
            lst.Add(" ")
            lst.Add(Space(10) & "/N0001 Q1('A6)R2('2);")
            lst.Add(Space(10) & "/N0002 Q1('1) R1('2) C1('1);")
            lst.Add(Space(10) & "/VCC R2('1) R1('1),")
            lst.Add(Space(10) & "     IC2('7);")
            lst.Add(Space(10) & "/GND Q1('3) C1('2);")
        Else
            lst.Add(Space(10) & "信号名△参照名（端子番号）△参照名（端子番号），")
            lst.Add(Space(10) & "△△△△参照名（端子番号）△参照名（端子番号）；")
            lst.Add(" ")
            lst.Add(Space(10) & "信号名と参照名の間のみ一つ以上の空白が必要であとは無くてもかまいません。")
            lst.Add(Space(10) & "次のデ－タに継続しない場合は最後は ""； ""で終わります。")
            lst.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。")
            lst.Add(Space(10) & "信号名の最初の"" /"" は捨てられます｡")
            lst.Add(" ")
            lst.Add(Space(10) & "/N0001 Q1(A6)R2(2);")
            lst.Add(Space(10) & "/N0002 Q1(1) R1(2) C1(1);")
            lst.Add(Space(10) & "/VCC R2(1) R1(1),")
            lst.Add(Space(10) & "     IC2(7);")
            lst.Add(Space(10) & "/GND Q1(3) C1(2);")

        End If
        Return lst
    End Function

End Class
