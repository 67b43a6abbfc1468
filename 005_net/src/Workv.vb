' Converts between a WORKVIEW-style netlist and pin records within the net._Format framework.
' Convert pulls records from Inputs.GetRecode, so Inputs.OpenInput must already have loaded the
' file. It splits each net line into a signal name and reference/pin pairs, writes one "signal
' reference pin" line per pin to ConvertOut, and logs faulty lines to ConvertEOut while counting
' ConvertData and ConvertErr. PutDatas goes the other way, writing a $NETS section from a pin list
' whose pins are grouped by signal. Sample returns a help text with the format rules and an
' example.
Option Strict Off
Option Explicit On
Imports Common
Public Class Workv
    Inherits net._Format

    Public Overrides Function Convert() As Boolean
        On Error GoTo err_Renamed
        'Workview$netlist形式を読込んで、Layoutのnetlist形式に出力

        Dim sCBuf, lstr, R, extr, tmp, SGN, RCNT As String
        Dim CHSW, BCP, RFMT As Short
        Dim STP As Short
        Dim linecnt As Integer

        linecnt = 0
        ConvertData = 0
        ConvertErr = 0
        CHSW = 0

        lstr = "CADNES,WORKVIEW netlist"
        ConvertOut.WriteLine(lstr)

        'ファイルＩＮ
        lstr = Inputs.GetRecode(RFMT)
        ' An end-of-data flag on the very first read means the input has no records, so only the
        ' header line has been written.
        If RFMT <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If

        lstr = NetDef.Tabsp(lstr)
        ' There are three ways to start. A "$NETS" line jumps straight to the net lines.
        ' "$PACKAGES" or an empty first line falls into the skip loop below. Any other first line
        ' is parsed as a net line at once, which lets the $NETS line be absent.
        If lstr = "" Then
        ElseIf (lstr = "$NETS" Or lstr = "$PACKAGES") Then
            tmp = lstr
            linecnt = linecnt + 1
            If Right(lstr, 5) = "$NETS" Then GoTo NEXTREC
        Else
            GoTo NETLINE
        End If

        ' Skips everything up to a line ending in "$NETS". Reaching the end first is reported and
        ' stops the conversion.
        Do
            lstr = Inputs.GetRecode(RFMT)
            If RFMT <> 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2149), MsgBoxStyle.OkOnly, "Error")
                Exit Function
            End If
            lstr = NetDef.Tabsp(lstr)
            If lstr <> "" Then
                linecnt = linecnt + 1
                If Right(lstr, 5) = "$NETS" Then Exit Do
            End If
        Loop

' Main loop: reaching the end of data here is the normal finish.
NEXTREC:
        lstr = Inputs.GetRecode(RFMT)
        If RFMT <> 0 Then Exit Function

NETLINE:
        tmp = lstr
        If lstr = "" Then GoTo NEXTREC
        ' linecnt counts only non-empty lines, so the number shown in error messages can be lower
        ' than the physical line number when blank lines came before.
        linecnt = linecnt + 1

        ' Lines whose last character is "*" are skipped. The test is made on the line as read,
        ' before Tabsp.
        If Right(lstr, 1) <> "*" Then
        Else
            GoTo NEXTREC
        End If

        lstr = NetDef.Tabsp(lstr)
        If lstr = "" Then GoTo NEXTREC
        If Right(lstr, 5) = "$NETS" Then GoTo NEXTREC

        ' A trailing "," marks that the next line continues this net. The trailing "," or ";" is
        ' then cut, so "VDD;U2.14," leaves "VDD;U2.14" with STP 1.
        If Right(lstr, 1) = "," Then
            STP = 1
        Else
            STP = 0
        End If

        If Right(lstr, 1) = "," Or Right(lstr, 1) = ";" Then
            lstr = Left(lstr, Len(lstr) - 1)
            lstr = Trim(lstr)
        End If

SIGSTR:
        ' While CHSW is set, the line holds only pins and SGN is reused. Otherwise the text before
        ' the first ";" becomes the signal: a ";" in first place goes to SIGERR, and no ";" goes
        ' to PARAERR. For "VDD;" the trailing ";" was already cut, so PARAERR follows. A signal
        ' containing a space is logged but still used.
        If CHSW <> 0 Then
        Else
            SGN = ""
            BCP = InStr(lstr, ";")
            If BCP < 1 Then
                GoTo PARAERR
            ElseIf BCP <= 1 Then
                GoTo SIGERR
            End If

            SGN = Trim(Left(lstr, BCP - 1))
            If SGN = "" Or Len(lstr) = BCP Then
                GoTo PARAERR
            ElseIf InStr(SGN, " ") > 0 Then
                ' Str puts a leading space before a positive number, so the line number appears
                ' after two spaces.
                extr = UpgradeUtility.ResourcesGetString(8474) & " " & Str(linecnt) + "<-->" + tmp
                ' The error header, built from INFNAME and NetDef.SetDate, is written only before
                ' the first error, while ConvertErr is still 0. Each later error adds one line.
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "WORKVIEW")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(extr)
                ConvertErr = ConvertErr + 1
            End If

            lstr = Right(lstr, Len(lstr) - BCP)
            lstr = Trim(lstr)
        End If

        '-------------------------------------------------------

PINSTR:
        ' Each pass takes one pin. The first "." in the remaining text is the separator, and "^"
        ' is searched only when no "." is left. The reference is the text before the separator,
        ' and the pin is the text up to the next "," or the end. "U5.10,U3.7" gives U5 and 10 and
        ' leaves "U3.7" for the next pass.
        RCNT = ""
        R = ""
        BCP = InStr(lstr, ".")

        If BCP < 1 Then
            BCP = InStr(lstr, "^")
            If BCP < 1 Then
                ' With neither separator, the rest of the line is reported through ERROR2 and
                ' dropped. For "U3.8,C1,2", "S0001 U3 8" is written first, then "C1,2" is
                ' reported.
                lstr = UpgradeUtility.ResourcesGetString(5444) + " REF= " + lstr + Chr(13) + Str(linecnt)
                GoTo ERROR2
            End If
        End If

        If BCP <= 1 Then
            GoTo PARAERR
        Else
            RCNT = Trim(Left(lstr, BCP - 1))
            If RCNT = "" Then GoTo PARAERR
        End If

        ' A separator as the last character leaves no pin, so it counts as a parameter error.
        If Len(lstr) = BCP Then
            GoTo PARAERR
        Else
            lstr = Right(lstr, Len(lstr) - BCP)
            lstr = Trim(lstr)
        End If

        BCP = InStr(lstr, ",")
        If BCP < 1 Then
            R = Trim(lstr)
            If R = "" Then GoTo PARAERR
            lstr = ""
        Else
            R = Trim(Left(lstr, BCP - 1))
            If R = "" Then GoTo PARAERR
            lstr = Right(lstr, Len(lstr) - BCP)
            lstr = Trim(lstr)
        End If

        ' Signal, reference and pin are joined by single spaces, for example "S0001 U5 10".
        sCBuf = SGN + " " + RCNT + " " + R

        ConvertOut.WriteLine(sCBuf)
        ConvertData = ConvertData + 1

        ' A space inside the reference or pin is reported only after the line has been written, so
        ' such a pin is both output and counted as an error.
        If InStr(RCNT, " ") > 0 Then
            extr = UpgradeUtility.ResourcesGetString(8475) & " " & Str(linecnt) + "<-->" & tmp & Chr(13) + " REF= " + RCNT
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "WORKVIEW")
                ConvertEOut.WriteLine(" ")
            End If

            ConvertEOut.WriteLine(extr)
            ConvertErr = ConvertErr + 1
        End If

        If InStr(R, " ") > 0 Then
            extr = UpgradeUtility.ResourcesGetString(8476) & " " & Str(linecnt) + "<-->" & tmp & Chr(13) + " REF = " + RCNT + " PIN = (" + R + ")"
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "WORKVIEW")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(extr)
            ConvertErr = ConvertErr + 1
        End If

        If lstr <> "" Then GoTo PINSTR

        ' CHSW is set only here, after every pin of the line has been written.
        If STP <> 0 Then
            CHSW = 1
            GoTo RENET
        End If

        CHSW = 0
        GoTo RENET

' SIGERR and PARAERR build a message with linecnt. ERROR2 appends "<-->" and the line as read,
' writes it, and falls through to RENET, which drops the rest of the line and reads the next
' record.
SIGERR:
        lstr = UpgradeUtility.ResourcesGetString(11117) + " " + Str(linecnt)
ERROR2:
        lstr = lstr + "<-->" + tmp
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "WORKVIEW")
            ConvertEOut.WriteLine(" ")
        End If

        ConvertEOut.WriteLine(lstr)
        ConvertErr = ConvertErr + 1
RENET:
        GoTo NEXTREC
PARAERR:
        lstr = UpgradeUtility.ResourcesGetString(11118) + " " + Str(linecnt)
        GoTo ERROR2

        '---------WORK VIEW修正終り-----------

err_Renamed:
        ' Reached through On Error for runtime failures: the cursor is restored, the error is
        ' shown, and no further lines are written.
        Cursor.Current = System.Windows.Forms.Cursors.Default
        lstr = "Net input of WORKVIEW format: " & ErrorToString()
        MsgBox(lstr, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
    End Function

    Public Overrides Sub Initialize()
        MyBase.FormatName = UpgradeUtility.ResourcesGetString(2831)
        MyBase.FormatIndex = 17
    End Sub

    ''' <summary>
    ''' Each signal's first pin starts "SIG;REF.PIN". Each further pin of the same signal ends the
    ''' pending line with "," and starts a new line indented by 10 spaces. Rows are grouped only by
    ''' comparing trimmed Sig with the previous row, so non-adjacent pins of one signal become two
    ''' nets. (A,U1,1),(A,U2,3),(B,U3,2) gives "A;U1.1,", "          U2.3" and "B;U3.2". Both exits
    ''' return False.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean
        '---------------------WORK形式---------------------
        'ファイルの記述形式は以下の通りである。

        '　$NETS
        '　信号名;参照名.端子番号,
        '　　　　　　　参照名.端子番号,参照名.端子番号,・・・・参照名.端子番号,
        '　　　　　　　・
        '　　　　　　　・
        '　　　　　　　参照名.端子番号,・・・・参照名.端子番号,
        '　　　　　　　参照名.端子番号
        '　[空白の数に制限なし]


        'ー注意点ー
        '　空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。
        '　最後に","が有ると次のデ－タに継続するとみなします。
        '　継続しない場合は何も付けません。
        '　参照名と端子番号の間の区切りは"＾"でもかまいせん。

        '　$NETSの行は無くてもフォ－マット指定で処理出来ます。
        '--------------------------------------------------------------

        '-------------------例 WORK VIEW$netlist ここから----------------

        'S20TO1 ! HC374F ; R5
        'S28T01 ! 2464AF ; IC11
        '$NETS
        'VDD;U2.14,
        '      U5.16,
        '      U4.16,
        '      U8.16,
        '      U7.16,
        '      U6 .14
        'S0001;U5.10,U3.7,U5.9,
        '      U3.8,C1,2
        'XRINT1;X1^7,
        '      U5^13,U5^13
        'S0002;U4.10,U3.2
        '-------------------例 WORK VIEW$netlist　ここまで---------------

        Dim SGNS, PINS, FSIG, REFS, NPINS As String
        ' PIN is the index into the pin list.
        Dim PIN As Integer
        On Error GoTo ERR_Renamed
        SGNS = ""
        PINS = ""
        ConvertOut.WriteLine("$NETS")

        For PIN = 0 To data.Count - 1
            FSIG = Trim(data.Item(PIN).Sig)
            REFS = Trim(data.Item(PIN).Ref)
            NPINS = Trim(data.Item(PIN).Tan)
            If FSIG <> SGNS Then
                If PINS <> "" Then
                    ConvertOut.WriteLine(PINS)
                End If

                SGNS = FSIG
                PINS = FSIG & ";" & REFS & "." & NPINS
            Else
                ConvertOut.WriteLine(PINS & ",")
                PINS = "          " & REFS & "." & NPINS
            End If
        Next

        ' The last pending line is written without ",", so the final net is not read as
        ' continuing.
        If PINS <> "" Then
            ConvertOut.WriteLine(PINS)
        End If
        Return False
ERR_Renamed:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "WORK View エラ－")
        Return False
    End Function

    ''' <summary>
    ''' Returns the help text: Title() first, then the format rules and a sample netlist, each line
    ''' indented by 10 spaces.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim str As New System.Collections.Generic.List(Of String)

        str.Add(Title())
        str.Add("")
        str.Add("")
        str.Add(Space(10) & "＄ＮＥＴＳ")
        str.Add(Space(10) & "信号名；参照名．端子番号，")
        str.Add(Space(10) & "△△△△参照名．端子番号，参照名．端子番号，・・・・参照名．端子番号，")
        str.Add(Space(10) & "△△△△参照名．端子番号")
        str.Add(" ")
        str.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        str.Add(Space(10) & "最後に"",""が有ると次のデ－タに継続するとみなします。")
        str.Add(Space(10) & "継続しない場合は何も付けません。")
        str.Add(Space(10) & "参照名と端子番号の間の区切りは""＾""でもかまいせん。")
        str.Add(Space(10) & "$NETSの行は無くてもフォ－マット指定で処理出来ます。")
        str.Add(" ")
        str.Add(Space(10) & "$PACKAGES")
        str.Add(Space(10) & "S20TO1 ! HC374F ; R5")
        str.Add(Space(10) & "S28T01 ! 2464AF ; IC11")
        str.Add(Space(10) & "$NETS")
        str.Add(Space(10) & "VDD;U2.14,")
        str.Add(Space(10) & "      U5.16,")
        str.Add(Space(10) & "      U4.16,")
        str.Add(Space(10) & "      U8.16,")
        str.Add(Space(10) & "      U7.16,")
        str.Add(Space(10) & "      U6 .14")
        str.Add(Space(10) & "S0001;U5.10,U3.7,U5.9,")
        str.Add(Space(10) & "      U3.8,C1,2")
        str.Add(Space(10) & "XRINT1;X1^7,")
        str.Add(Space(10) & "      U5^13,U5^13")
        str.Add(Space(10) & "S0002;U4.10,U3.2")

        Return str

    End Function
End Class
