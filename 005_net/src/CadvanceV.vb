' Reads a CADVANCE V netlist and writes one "signal reference pin" record per pin; it can also
' write a CADVANCE V netlist from a list of PINLIST entries. Convert pulls records through
' GetRecode and skips everything up to the line starting with "nets". It then parses each "name
' ={ref-pin, ref-pin};" entry, carrying the signal name across lines that end in a comma. Format
' problems go to ConvertEOut, preceded once by a header, and are counted in ConvertErr, while
' ConvertData counts the pins written. PutDatas groups adjacent entries of the same signal into
' lines of at most five pins, and Sample returns a text description and example of the accepted
' layout.
Imports Common

Public Class CadvanceV
    Inherits _Format

    ''' <summary>
    ''' Sets the display name from the resource table and the fixed index value of this format.
    ''' </summary>
    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(1825)
        FormatIndex = 29
    End Sub

    ''' <summary>
    ''' Every exit returns False, including the runtime-error path, so ConvertData and ConvertErr
    ''' are what record how many pins were written and how many problems were logged.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrEND
        ' P is the continuation flag: 1 means the previous line ended right after a comma, so the
        ' next line holds more pins of the same NAME.
        Dim I, J, P As Short
        Dim REF, TAN As String
        ' LINENUM counts only non-empty records, so the number shown in messages can differ from
        ' the physical line number when blank lines are skipped.
        Dim LINENUM As Integer = 0
        Dim SIGD As String
        Dim NAME As String = ""
        Dim TMPSTR As String
        ConvertData = 0 : ConvertErr = 0
        P = 0
        Dim LINE1 As String

        ' The header is written before any parsing, so it is in the output even when the input is
        ' rejected.
        Dim WRITE1 As String = "CADNES,CADVANCE V netlist"
        ConvertOut.WriteLine(WRITE1)
        '** リスト読み込み
LOOP1:
        ' In this first loop a nonzero J means input ended before a "nets" line was found, so the
        ' whole file is rejected with a message box.
        WRITE1 = GetRecode(J)
        If J <> 0 Then
            MsgBox("Invalid CADVANCE V Format", vbOKOnly + vbApplicationModal, "エラー")
            Return False
        End If
        ' LINE1 keeps the raw record for error messages, while all matching uses the Tabsp result.
        LINE1 = WRITE1
        WRITE1 = Tabsp(WRITE1)

        If WRITE1 = "" Then
            GoTo LOOP1
        End If
        '** nets定義を探す
        LINENUM = LINENUM + 1
        ' Everything before the nets block, including the comp section and comments, is ignored.
        If Microsoft.VisualBasic.Left(WRITE1, 4) <> "nets" Then
            GoTo LOOP1
        End If
        '********

LOOP2:
        ' Inside the nets block, end of input simply ends the conversion without a message.
        WRITE1 = GetRecode(J)
        If J <> 0 Then
            Return False
        End If
        LINE1 = WRITE1
        If WRITE1 = "" Then
            GoTo LOOP2
        End If
        LINENUM = LINENUM + 1
        WRITE1 = Tabsp(WRITE1)
        If WRITE1 = "" Then
            GoTo LOOP2
        End If

        ' A lone closing brace ends the nets block, and nothing after it is read.
        If WRITE1 = "}" Then
            Return False
        End If

        '''''''''' 行継続チェック
        If P <> 0 Then
            GoTo SETUP
        End If
        '''''''''''''''''
        NAME = ""
        ' The name is the text before the first "="; a line whose "=" comes first, or has nothing
        ' before or after it, is a format error.
        I = InStr(WRITE1, "=")
        If I >= 1 Then
            If I > 1 Then
                NAME = Trim(Microsoft.VisualBasic.Left(WRITE1, I - 1))
                If NAME = "" Or Len(WRITE1) = I Then
                    GoTo NET_ERR1
                End If
                ';'error item  信号名欄にスペースは存在してはいけない
                If InStr(NAME, " ") <> 0 Then
                    TMPSTR = UpgradeUtility.ResourcesGetString(8474) + " " + Str(LINENUM) + "<-->" + LINE1
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "CADVANCE V")
                        ConvertEOut.WriteLine("")
                    End If
                    ConvertEOut.WriteLine(TMPSTR)
                    ConvertErr = ConvertErr + 1
                End If
                WRITE1 = Microsoft.VisualBasic.Right(WRITE1, Len(WRITE1) - I)
                WRITE1 = Trim(WRITE1)
            Else
                GoTo NET_ERR1
            End If
        Else
            GoTo NET_ERR1
        End If

        ' The rest must be "{" followed by at least one character, and the brace is dropped before
        ' the pairs are parsed.
        If Len(WRITE1) < 2 Then
            GoTo NET_ERR1
        End If
    
        If Microsoft.VisualBasic.Left(WRITE1, 1) <> "{" Then
            GoTo NET_ERR1
        End If

        WRITE1 = Microsoft.VisualBasic.Right(WRITE1, Len(WRITE1) - 1)
        WRITE1 = Trim(WRITE1)

        '*****************************
SETUP:
        ' SETUP takes one ref-pin pair off the front of WRITE1 and is re-entered for each further
        ' pair on the same line.
        REF = ""	'/* set REF no=0 */
        '*****************************

        TAN = ""
        ' Example: "IC1- 6, IC28- 10 };" finds "-" at 4, giving REF "IC1" and the rest "6, IC28-
        ' 10 };"; the comma at 2 then gives TAN "6" and leaves "IC28- 10 };".
        I = InStr(WRITE1, "-")        '部品番号のチェック 
        If I >= 1 Then 
            If I > 1 Then
                REF = Trim(Microsoft.VisualBasic.Left(WRITE1, I - 1))
            Else                        '; /* -が先頭に有ったらエラー */
                WRITE1 = UpgradeUtility.ResourcesGetString(6292) + " SIG.= " + NAME + vbCr + Str(LINENUM)
                GoTo REF_ERR
            End If
            If REF = "" Then
                GoTo NET_ERR8
            End If
            If Len(WRITE1) = I Then
                GoTo NET_ERR8
            End If
            WRITE1 = Microsoft.VisualBasic.Right(WRITE1, Len(WRITE1) - I)
            WRITE1 = Trim(WRITE1)

            ' The pin ends at the first comma; a comma directly after the "-" means the pin is
            ' empty and is reported.
            I = InStr(WRITE1, ",") '部品端子番号のチェック 
            If I >= 2 Then
                TAN = Trim(Microsoft.VisualBasic.Left(WRITE1, I - 1))
                WRITE1 = Microsoft.VisualBasic.Right(WRITE1, Len(WRITE1) - I)
                WRITE1 = Trim(WRITE1)
            Else
                If I = 1 Then
                    WRITE1 = UpgradeUtility.ResourcesGetString(5444) + " REF= " + REF + vbCr + Str(LINENUM)
                    GoTo REF_ERR
                End If
                '/* ","が無いか又は","が部品番号のあとに直ぐ付いて居ればチェック */
                '/* この場合},で終わっているはず、、なかったらエラー */
                I = InStr(WRITE1, "}")
                If I >= 2 Then
                    TAN = Trim(Microsoft.VisualBasic.Left(WRITE1, I - 1))
                    WRITE1 = Microsoft.VisualBasic.Right(WRITE1, Len(WRITE1) - I)
                    WRITE1 = Trim(WRITE1)
                Else                    '; /* }もないのかコンポーネント定義の次 */
                    GoTo NET_ERR8
                End If
            End If

            '*****************************
        Else
            GoTo NET_ERR8
        End If

        '***********************
        TAN = Trim(TAN)
        If TAN = "" Then
            GoTo NET_ERR8
        End If
        '** CADVANCE V のネットリストデータの作成

        SIGD = NAME + " " + REF + " " + TAN
        ConvertOut.WriteLine(SIGD)
        ConvertData = ConvertData + 1
        '**
        '** エラーチェック
        '**
        If InStr(REF, " ") > 0 Then
            TMPSTR = UpgradeUtility.ResourcesGetString(8475) + " " + Str$(LINENUM) + "<-->" + LINE1 + vbCr + " REF= " + REF
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "CADVANCE V")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(TMPSTR)
            ConvertErr = ConvertErr + 1
        End If

        '; /* 端子番号のフォーマットチェック */ 
        If InStr(TAN, " ") > 0 Then
            TMPSTR = UpgradeUtility.ResourcesGetString(8476) + " " + Str$(LINENUM) + "<-->" + LINE1 + vbCr + " REF = " + REF + " PIN = (" + TAN + ")"
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "CADVANCE V")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(TMPSTR)
            ConvertErr = ConvertErr + 1
        End If
        '** 継続マークが在る時の処理

        If Microsoft.VisualBasic.Left(WRITE1, 1) = ";" Then
            P = 0
            GoTo LOOP2
        End If


        ' A non-empty remainder holds more pairs; an empty one means the line ended just after a
        ' comma, so P=1 makes the next line a continuation.
        If WRITE1 <> "" Then
            GoTo SETUP
        Else
            P = 1
            GoTo LOOP2
        End If

        '***********ERR エラー処理

NET_ERR1:
        WRITE1 = UpgradeUtility.ResourcesGetString(11117) + " " + Str$(LINENUM)
REF_ERR:
        WRITE1 = WRITE1 + "<-->" + LINE1
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "CADVANCE V")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(WRITE1)
        ConvertErr = ConvertErr + 1
        GoTo LOOP2
' After any pair error, control returns to LOOP2, so the remaining pairs on that line are
' discarded.
NET_ERR8:
        WRITE1 = UpgradeUtility.ResourcesGetString(11118) + " " + Str$(LINENUM)
        GoTo REF_ERR
' On a runtime error, the cursor is restored and a message is shown; the function then ends with
' the Boolean default, False.
ErrEND:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        WRITE1 = "Net input of CADVANCE V format: " + ErrorToString()
        MsgBox(WRITE1, vbOKOnly, UpgradeUtility.ResourcesGetString(1562))
    End Function

    ''' <summary>
    ''' Writes the pins in list order and starts a new net whenever the trimmed signal changes.
    ''' Entries for one signal must therefore be adjacent, or the signal is written as several nets.
    ''' It returns False even on success.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean

        On Error GoTo ErrEND
        Dim KIND, SIG, REF, TAN, OLSIG, TMP As String
        Dim I, PIN As Integer

        OLSIG = ""
        PIN = 0
        TMP = ""
        'ヘッダー書き出し
        ConvertOut.WriteLine("$NET_LIST [MM] {")
        ConvertOut.WriteLine("    comp {")
        ConvertOut.WriteLine("         }")
        ConvertOut.WriteLine("    nets {")

        'ネットリスト書き出し
        For I = 0 To data.Count - 1
            SIG = Trim(data.Item(I).Sig)
            REF = Trim(data.Item(I).Ref)
            TAN = Trim(data.Item(I).Tan)
            ' A change of signal first flushes the pending line of the previous net with its
            ' closing " };".
            If SIG <> OLSIG Then
                OLSIG = SIG
                If TMP <> "" Then
                    ConvertOut.WriteLine(TMP & " };")
                End If
                ' Names shorter than 8 are padded to 8 columns so the "={" marks line up.
                If Len(SIG) < 8 Then
                    TMP = "        " & SIG & Space(8 - Len(SIG)) & "={"
                Else
                    TMP = "        " & SIG & "={"
                End If
                PIN = 0
            End If
            ' Once five pins are on the line, it ends with "," and a new line starts with 18
            ' spaces, the width of 8 indent + 8 name columns + "={", so the pins line up under the
            ' first one.
            If PIN > 4 Then
                ConvertOut.WriteLine(TMP & ",")
                TMP = "                  "
                PIN = 0
            End If
            ' REF is right-aligned in 8 columns and TAN left-aligned in 3. For example, IC1 and 6
            ' become "     IC1-6  ", and a later pin gets a leading comma.
            If Len(REF) < 8 Then
                KIND = Space(8 - Len(REF)) & REF
            Else
                KIND = REF
            End If
            If PIN > 0 Then
                KIND = "," & KIND
            End If
            TMP = TMP & KIND & "-"

            If Len(TAN) < 3 Then
                KIND = TAN & Space(3 - Len(TAN))
            Else
                KIND = TAN
            End If
            TMP = TMP & KIND

            PIN = PIN + 1
        Next
        ' Flushes the last net; an empty list produces only the header and closing braces.
        If TMP <> "" Then
            ConvertOut.WriteLine(TMP & " };")
        End If
        ConvertOut.WriteLine("         }")
        ConvertOut.WriteLine("}")
        Return False


ErrEND:
        MsgBox("CADVANCE V ERR=" & Err.Number & " " & ErrorToString(), vbOKOnly, "エラ－")
        Return False
    End Function

    ''' <summary>
    ''' Returns display text: the Title() line, then a format description and a worked example, each
    ''' line indented 10 spaces.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)

        Dim List As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
        List.Add(Title())
        List.Add("")
        List.Add("")
        List.Add(Space(10) _
            & "/*")
        List.Add(Space(10) _
            & "この間にコメントが入りますが読み込みには無視されます")
        List.Add(Space(10) _
            & "*/")
        List.Add(Space(10) _
            & "$NET_LIST [MM] {")
        List.Add(Space(10) _
            & "    comp {")
        List.Add(Space(10) _
            & "        参照名  [部品名      ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        参照名  [部品名      ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        参照名  [部品名      ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "    }")
        List.Add(Space(10) _
           & "        /* 以上の部品情報は無くてもかまいませんが$NET_LIST [MM]が無いと自動認識は出来ません。*/")
        List.Add(Space(10) _
           & "    nets {")
        List.Add(Space(10) _
           & "        信号名  ={参照名- 端子番号, 参照名- 端子番号 };")
        List.Add(Space(10) _
           & "        信号名  ={参照名- 端子番号, 参照名- 端子番号 ,")
        List.Add(Space(10) _
           & "                  参照名- 端子番号, 参照名- 端子番号 };")
        List.Add(Space(10) _
           & "        信号名  ={参照名- 端子番号, 参照名- 端子番号 };")
        List.Add(Space(10) _
           & "    }")
        List.Add(Space(10) _
           & "}")
        List.Add(Space(10) _
           & "        /* 他の情報は無視されます。*/")
        ' The description states that continuation lines must end with a comma, and that spaces or
        ' tabs may appear around "-" and ",".
        List.Add(Space(10) _
           & "継続行は,で終わる必要が有ります。")
        List.Add(Space(10) _
           & "-又は,の前後に、いくつ空白又はタブコードが有っても無くてもかまいません。")
        List.Add(Space(10) _
            & " ")
        List.Add(Space(10) _
            & "/*")
        List.Add(Space(10) _
            & "*")
        List.Add(Space(10) _
            & "**  << CADVANCE PCB NET LIST >>  Tue Jan 09 10:08:31 2001")
        List.Add(Space(10) _
            & "*")
        List.Add(Space(10) _
            & "*  回路図名：Y:/data/C.ac_servo/C.D/F.KFS_dash_2_3_2")
        List.Add(Space(10) _
            & "*")
        List.Add(Space(10) _
            & "*")
        List.Add(Space(10) _
            & "*/")
        List.Add(Space(10) _
            & "$NET_LIST [MM] {")
        List.Add(Space(10) _
            & "    comp {")
        List.Add(Space(10) _
            & "        C61     [C           ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        C59     [C           ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        C60     [C           ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        C57     [C           ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "        C55     [C           ] = {                     ,  T,    ,   ,   };")
        List.Add(Space(10) _
            & "    }")
        List.Add(Space(10) _
            & "    nets {")
        List.Add(Space(10) _
            & "        A       ={     IC1- 75,  IC29- 16 };")
        List.Add(Space(10) _
            & "        A0      ={     IC1-  6,  IC28- 10 };")
        List.Add(Space(10) _
            & "        A1      ={     IC1-  7,  IC28-  9 };")
        List.Add(Space(10) _
            & "        GND     ={    IC10- 10,  IC35-  7,   IC9-  7,   IC2-  7,  IC27- 10,")
        List.Add(Space(10) _
            & "                      IC30-  7,  IC33-  7,   IC7-  7,  IC49- 10,  IC50-  7,")
        List.Add(Space(10) _
            & "                      IC29- 10,   IC6-  7 };")
        List.Add(Space(10) _
            & "        IN      ={    IC27- 17,   IC1- 90 };")
        List.Add(Space(10) _
            & "    }")
        List.Add(Space(10) _
            & "}")
        Return List
    End Function

End Class
