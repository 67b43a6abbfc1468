' Reads and writes a text netlist whose net section is bracketed by $NETS and $NEND. In it, each
' net is a signal name, a colon, then comma-separated reference-pin pairs ending in a period.
' Convert pulls lines from Inputs, skips ahead to the net block, and writes one "signal reference
' pin" line per pair to ConvertOut. It logs malformed lines to ConvertEOut and writes that file's
' header only before the first error. PutDatas does the reverse, grouping consecutive PINLIST
' entries of one signal into wrapped net lines.
Imports Common.LOGCALC
Imports Common
Imports System.Windows.Forms.Cursor
Imports Microsoft.VisualBasic.Compatibility

Public Class CadvanceA
    Inherits _Format

    Public Overrides Sub Initialize()
        FormatName = ResourcesGetString(1826)
        FormatIndex = 20
    End Sub

    ''' <summary>
    ''' Builds the help text: the block layout and the continuation rules (a trailing comma
    ''' continues a net, while a trailing period or nothing ends it). It ends with an example where
    ''' NET001 spans two lines.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim liststr As New List(Of String)

        liststr.Add(Title())
        liststr.Add("")
        liststr.Add("")
        liststr.Add(Space(10) & "＄ＲＯＵＴＥ")
        liststr.Add(Space(10) & "  ・")
        liststr.Add(Space(10) & "  ・")
        liststr.Add(Space(10) & "＄ＮＥＴＳ")
        liststr.Add(Space(10) & "信号名：参照名－端子番号，参照名－端子番号，参照名－端子番号，")
        liststr.Add(Space(10) & "△△△△参照名－端子番号，参照名－端子番号．")
        liststr.Add(Space(10) & "＄ＮＥＮＤ")
        liststr.Add(Space(10) & "  ・")
        liststr.Add(Space(10) & "  ・")
        liststr.Add(Space(10) & "＄ＥＮＤ")
        liststr.Add(Space(10) & "$NETSの行は無くてもフォ－マット指定で処理出来ます。")
        liststr.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        liststr.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。")
        liststr.Add(Space(10) & "継続しない場合は最後に""．""を付けて下さい。")
        liststr.Add(Space(10) & "最後に""，""も""．""も無い場合は""．""が有るとみなします。")
        liststr.Add(" ")
        liststr.Add(Space(10) & "$NETS")
        liststr.Add(Space(10) & "NET001:IC1-1,K5-1 , K6-1 ,K7-1 ,K8 - 1,")
        liststr.Add(Space(10) & "       K33 -1.")
        liststr.Add(Space(10) & "NET002:IC1-2,K1 - 1, K2-1,K3-1,K4-1")
        liststr.Add(Space(10) & "NET003:IC1 - 6,C2 - 1 , TRM1 - 1 , C1 - 1,")
        liststr.Add(Space(10) & "       Q3 - 2, Q4-2.")
        liststr.Add(Space(10) & "$NEND")

        Return liststr
    End Function

    ''' <summary>
    ''' Entries must arrive grouped by signal, because only the previous signal is remembered in
    ''' bSig; a signal that reappears later starts a second net line with the same name.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        On Error GoTo PutDatas_Err

        Dim i As Integer
        Dim Dat As PINLIST
        Dim Ref As String, Sig As String, Tan As String
        Dim bSig As String = ""
        Dim wTrim As String = ""

        ConvertOut.WriteLine("$ROUTE")
        ConvertOut.WriteLine("$NETS")

        For i = 0 To data.Count - 1
            Dat = data(i)
            Sig = Trim(Dat.Sig)
            Dat = data(i)
            Ref = Trim(Dat.Ref)
            Dat = data(i)
            Tan = Trim(Dat.Tan)

            ' Flushing the previous net with a period closes it; wTrim is empty only before the
            ' first entry.
            If Sig <> bSig Then     'まず信号名が異なった時の処理
                bSig = Sig
                If wTrim <> "" Then  'まだ空白でなければ、書き出す
                    ConvertOut.WriteLine(wTrim & ".")
                End If
                ' A buffer ending in a space holds no pair yet, so the next pair is appended
                ' without a leading comma.
                wTrim = Sig & ": "
            End If

            Dim strDetail As String = Ref & "-" & Tan
            ' Wraps once the line would pass 70 characters, but not while the buffer ends in a
            ' space, so each line holds at least one pair. Example: with 68 characters buffered
            ' and "IC1-1" next, 73 > 70, so the line is written with a trailing comma and a
            ' 7-space continuation starts.
            If (Len(wTrim) + Len(strDetail)) > 70 And Right(wTrim, 1) <> " " Then
                ConvertOut.WriteLine(wTrim & ",")
                wTrim = Space(7)
            End If
            If (Right(wTrim, 1)) <> " " Then
                wTrim = wTrim & "," & strDetail
            Else
                wTrim = wTrim & strDetail
            End If
        Next i
        ' Closes the last net; with empty data only the block markers are written.
        If wTrim <> "" Then
            ConvertOut.WriteLine(wTrim & ".")
        End If

        ConvertOut.WriteLine("$NEND")
        ConvertOut.WriteLine("$END")

        Return True
PutDatas_Err:
        Dim msg As String
        msg = "CADVANCE α ERR=" & Err.Number & " " & ErrorToString()
        MsgBox(msg, MsgBoxStyle.OkOnly, "CADVANCE α エラ－")

    End Function

    ''' <summary>
    ''' Uses labels as a state machine: READ1 looks for the net block, READ2 fetches the next net
    ''' line, DATMAIN_1 starts a net and DATMAIN_2 takes one reference-pin pair. bSig is 1 while a
    ''' net continues onto the next line, so that line is parsed without a signal name.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo Convert_ERR

        Dim Pt1 As Int16, El1 As String

        Dim bSig As Int16       'Net_Nameが複数行続く時のフラグ 0:1行目 1:2行目以降
        Dim In1 As Int32, RecodeCount As Int32, ErrCount As Int32
        Dim DatOld As String    'エラー時の修正行を表示するため
        Dim SigName As String = "", RefN As String, El2 As String
        Dim msg As String

        ' RecodeCount counts non-blank lines read and is the line number quoted in error messages;
        ' ConvertData counts pairs written and ConvertErr counts logged errors.
        RecodeCount = 0 : ConvertData = 0 : ConvertErr = 0
        bSig = 0

        Dim DATmain As String
        Dim ConvertString As String = "CADNES,CADVANCE α netlist"
        ConvertOut.WriteLine(ConvertString)

        While (True)        'ＲＯＵＴＥブロックを読み飛ばす
READ1:      DATmain = Inputs.GetRecode(Pt1)
            If Pt1 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Return False
            End If

            DatOld = DATmain
            DATmain = Tabsp(DATmain)
            If DATmain = "" Then GoTo READ1

            RecodeCount = RecodeCount + 1

            ' A first line that is neither $ROUTE nor $NETS is parsed as net data at once, so the
            ' $NETS line may be omitted, as the sample text says.
            If (DATmain <> "$ROUTE" And DATmain <> "$NETS") Then GoTo DATMAIN_1

            If (DATmain = "$NETS") Then GoTo READ2

            ' After $ROUTE, every line up to $NETS is discarded; if reading fails first, an error
            ' message is shown and conversion stops.
            While (True)
                DATmain = Inputs.GetRecode(Pt1)     'この間で$NETSを検索
                If Pt1 Then
                    MsgBox(ResourcesGetString(2149), MsgBoxStyle.OkOnly, "エラー")
                    Return False
                End If

                DatOld = DATmain
                DATmain = Tabsp(DATmain)
                If DATmain = "" Then Continue While

                RecodeCount = RecodeCount + 1
                If DATmain = "$NETS" Then Exit While
            End While

' Unlike the reads above, a failed read here returns without a message.
READ2:      DATmain = Inputs.GetRecode(Pt1)
            If Pt1 Then Return False

            DatOld = DATmain
            If DATmain = "" Then GoTo READ2
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            RecodeCount = RecodeCount + 1
            DATmain = Tabsp(DATmain)
            If DATmain = "" Then GoTo READ2

DATMAIN_1:  If (DATmain = "$NEND") Then Return True

            ' A line with neither a trailing period nor a comma is treated as ending the net.
            If (Not (Right(DATmain, 1) = "." Or Right(DATmain, 1) = ",")) Then DATmain = DATmain & "."

            '1行目か2行目以降かをチェック
            If (bSig <> 0) Then GoTo DATMAIN_2

            SigName = ""
            '信号名が空白の時の処理

            In1 = InStr(DATmain, ":")
            ' A missing colon or one in the first column is logged as a missing signal name.
            If (In1 < 1 OrElse In1 <= 1) Then GoTo SPACE_NON

            SigName = Trim(Left(DATmain, In1 - 1))
            If (SigName = "" Or Len(DATmain) = In1) Then GoTo SPACE_NON

            ' A name with embedded spaces is still used for output but is also logged as an error.
            If InStr(SigName, " ") > 0 Then
                Dim wErrString As String = ResourcesGetString(8474) & " " & Str(RecodeCount) & "<-->" & DatOld
                If (ConvertErr = 0) Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CADVANCE α")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(wErrString)
                ConvertErr += 1
            End If

            DATmain = Right(DATmain, Len(DATmain) - In1)
            DATmain = Trim(DATmain)

DATMAIN_2:  RefN = ""
            El2 = ""
            ' Each pair is split at its first hyphen and both sides are trimmed, so "K8 - 1" gives
            ' reference K8 and pin 1.
            In1 = InStr(DATmain, "-")
            If (In1 < 1) Then GoTo NONE_CONECT

            ' A hyphen in the first column means there is no reference; this is logged together
            ' with the signal name.
            If In1 > 1 Then
                RefN = Trim(Left(DATmain, In1 - 1))
            Else
                DATmain = ResourcesGetString(6292) & " SIG.= " & SigName & vbCr & Str(RecodeCount)
                GoTo NONE_OUT
            End If

            If (RefN = "") Then GoTo NONE_CONECT

            If (Len(DATmain) = In1) Then GoTo NONE_CONECT

            DATmain = Right(DATmain, Len(DATmain) - In1)

            DATmain = Trim(DATmain)
            ' With a comma, the pin ends there and the rest is kept for the next pair; without
            ' one, this is the last pair on the line.
            In1 = InStr(DATmain, ",")
            If (In1 < 1) Then GoTo NET_PIN
            ''''''''''''''''''''''''''''''''''''''
            El2 = Trim(Left(DATmain, In1 - 1))
            DATmain = Right(DATmain, Len(DATmain) - In1)
            DATmain = Trim(DATmain)
            GoTo NET_EOUT
NET_PIN:    El2 = Trim(DATmain)
            If (El2 = "") Then GoTo NONE_CONECT

            ' For "K33 -1." the pin is "1." at this point, which gives pin 1 and sets DATmain to
            ' "." so the net ends below.
            If Right(El2, 1) = "." Then
                El2 = Left(El2, Len(El2) - 1)
                DATmain = "."
            Else
                DATmain = ""
            End If

NET_EOUT:   'ネットアウト
            El2 = Trim(El2)
            If (El2 = "") Then
                DATmain = ResourcesGetString(5444) & " REF= " & RefN & vbCr & Str(RecodeCount)
                GoTo NONE_OUT
            End If
            ' The pair is written before the space checks below, so a pair with embedded spaces is
            ' both output and logged.
            ConvertOut.WriteLine(SigName & " " & RefN & " " & El2)

            ConvertData += 1

            If (InStr(RefN, " ")) > 0 Then
                Dim wErrString As String = ResourcesGetString(8475) & " " & Str(RecodeCount) & "<-->" & DatOld & _
                vbCr & " REF= " & RefN

                If (ConvertErr = 0) Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CADVANCE α")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(wErrString)
                ConvertErr += 1
            End If

            If (InStr(El2, " ") > 0) Then
                Dim NErrString As String = ResourcesGetString(8476) & " " & Str(RecodeCount) & "<-->" & DatOld & _
                vbCr & " REF = " & RefN & " PIN = (" & El2 & ")"
                If (ConvertErr = 0) Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CADVANCE α")
                    ConvertEOut.WriteLine("")
                End If

                ConvertEOut.WriteLine(NErrString)
                ConvertErr += 1
            End If

            ' "." remains when the last pair ended the net; an empty remainder means the line
            ' ended in a comma, so bSig is set and the next line continues the same net.
            If (DATmain = ".") Then
                bSig = 0
                GoTo READ2
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            '行マ－ジの条件  1.最終パラメ－タに '-'が無い

            If (DATmain <> "") Then GoTo DATMAIN_2
            bSig = 1
            GoTo READ2

SPACE_NON:  DATmain = ResourcesGetString(11117) & " " & Str(RecodeCount)

' Every error path appends the raw line and resumes at READ2, dropping the rest of that line while
' leaving bSig unchanged.
NONE_OUT:   DATmain = DATmain & "<-->" & DatOld
            If (ConvertErr = 0) Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "CADVANCE α")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(DATmain)
            ConvertErr += 1
            GoTo READ2

' Reached when a pair lacks a hyphen, a reference or a pin.
NONE_CONECT:
            DATmain = ResourcesGetString(11118) & " " & Str(RecodeCount)
            GoTo NONE_OUT

        End While   'Loop

        Exit Function

' On any runtime error, the cursor is reset and the error text is shown.
Convert_ERR:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        msg = "Net input of CADVANCE alpha format: " & ErrorToString()
        MsgBox(msg, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Exit Function

    End Function
End Class
