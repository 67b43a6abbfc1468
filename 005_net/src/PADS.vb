' Reads a PADS netlist, in which "*Sig name" headers are followed by lines of space-separated
' Ref.Pin tokens, and writes one "signal ref pin" line per pin after a fixed heading line.
' PutDatas does the reverse and writes a pin list back in PADS form. Convert is a single routine
' steered by GoTo labels: LOOP_1 fetches the next non-empty record, LOOP_SIG handles star lines,
' and the pin loop splits tokens. All three share Tmp, the raw copy TmpBuf, the current signal
' Tsp1 and Line_count. Format problems go to ConvertEOut and parsing resumes at the next record,
' while ConvertData and ConvertErr count written pins and logged errors.
Option Strict Off
Option Explicit On

Imports Common

Public Class Pads
    Inherits _Format

    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(2254)
        FormatIndex = 24
    End Sub

    Public Overrides Function Convert() As Boolean
        Dim Smb, Tmp, TmpBuf, Tsp1 As String
        Dim Line, count, st, statecode As Short
        Dim Line_count As Integer
        On Error GoTo Err_
        Line_count = 0

        ConvertData = 0
        ConvertErr = 0
        count = 0
        Line = 0

        ' The heading is written before any input is read, so it appears even when the input holds
        ' no signal.
        Tmp = "CADNES,PADS netlist"
        ConvertOut.WriteLine(Tmp)
        Tsp1 = ""

        ' Records before the first line starting "*Sig" or "*SIG" are read and dropped. Line_count
        ' counts every non-empty record so that error messages can cite it.
        Do
            Tmp = Inputs.GetRecode(statecode)
            ' A nonzero statecode ends conversion. The message box shows only if no non-empty
            ' record was ever read, because count is still 0 in that case.
            If statecode Then
                If count = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
                End If
                Exit Function
            End If
            TmpBuf = Tmp
            If Tmp = "" Then Continue Do

            count = 1
            Line_count = Line_count + 1
            Tmp = NetDef.Tabsp(Tmp)

            If Tmp = "" Then Continue Do
            If Left(Tmp, 4) = "*Sig" Or Left(Tmp, 4) = "*SIG" Then Exit Do
        Loop
        ' LOOP_SIG is entered with the found header already in Tmp.
        GoTo LOOP_SIG

' LOOP_1 reads the next non-empty record. Every error path and every fully parsed pin line returns
' here.
LOOP_1:
        Tmp = Inputs.GetRecode(statecode)
        If statecode Then
            If count = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        TmpBuf = Tmp
        If Tmp = "" Then GoTo LOOP_1
        count = 1
        Line_count = Line_count + 1
        Tmp = NetDef.Tabsp(Tmp)
        If Tmp = "" Then GoTo LOOP_1

LOOP_SIG:
        Dim errMsg, smb1, Ref1 As String
        ' A line without a leading star skips this loop and is parsed as pins for the Tsp1 still
        ' in force, so pins may continue over several records. A star line that is neither a
        ' header nor "*END*" goes to LOOP_1 and is skipped.
        Do While Left(Tmp, 1) = "*"
            If Tmp = "*END*" Then Exit Function

            If Left(Tmp, 4) <> "*Sig" And Left(Tmp, 4) <> "*SIG" Then GoTo LOOP_1

            ' A header needs a space and at least 6 characters. "*Sig" alone fails, and clearing
            ' Tsp1 makes the pins that follow it get dropped.
            st = InStr(Tmp, " ")
            If st < 1 OrElse Len(Tmp) < 6 Then
                Tsp1 = ""
                GoTo Err_Format
            End If


            ' For "*Sig VCC", st = 5 and Tsp1 = Right(Tmp, 3) = "VCC". Everything after the first
            ' space, trimmed, becomes the signal name.
            Tsp1 = Trim(Right(Tmp, Len(Tmp) - st))

            If Tsp1 = "" Then GoTo Err_Format

            ' A name with an inner space is logged but is still kept as Tsp1.
            If InStr(Tsp1, " ") > 0 Then  'space

                errMsg = UpgradeUtility.ResourcesGetString(8474) + " " + Str(Line_count) + "<-->" + TmpBuf
                ' The log heading (input name, date, format) is written only before the first
                ' logged error, which is when ConvertErr is still 0.
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "PADS")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(errMsg)
                ConvertErr += 1
            End If
LOOP_2:
            ' LOOP_2 reads the record after a header, and end of input here exits without a
            ' message. A further star line loops again, so back-to-back headers each replace Tsp1.
            ' A plain line leaves the loop with Tmp holding pins.
            Tmp = Inputs.GetRecode(statecode)
            If statecode Then Exit Function
            TmpBuf = Tmp
            If Tmp = "" Then GoTo LOOP_2

            Line_count = Line_count + 1
            Tmp = NetDef.Tabsp(Tmp)

            If Tmp = "" Then GoTo LOOP_2

            If Left(Tmp, 1) = "*" Then
                If Tmp = "*END*" Then Exit Function
                If Left(Tmp, 4) <> "*Sig" And Left(Tmp, 4) <> "*SIG" Then GoTo LOOP_1
            Else
                Exit Do
            End If
        Loop

        ' Pin lines under a header that was rejected are dropped.
        If Tsp1 = "" Then GoTo LOOP_1

        ' Each pass takes one token. For "U1.2 U2.2": Ref1 = "U1", smb1 = "2", "VCC U1 2" is
        ' written and Tmp becomes "U2.2". The next pass writes "VCC U2 2" and leaves Tmp empty.
        Do
            Ref1 = ""
            smb1 = ""
            st = InStr(Tmp, ".")
            ' st > 1 requires a non-empty reference. A leading or missing dot reports an error
            ' naming the signal.
            If st > 1 Then
                Ref1 = Trim(Left(Tmp, st - 1))
            Else
                Tmp = UpgradeUtility.ResourcesGetString(6292) + " SIG.= " + Tsp1 + vbCr + Str(Line_count)
                GoTo Err_Format2
            End If
            ' A dot at the very end of the record means the pin is missing.
            If Len(Tmp) = st Then
                Tmp = UpgradeUtility.ResourcesGetString(5444) + " REF= " + Ref1 + vbCr + Str(Line_count)
                GoTo Err_Format2
            End If
            Tmp = Right(Tmp, Len(Tmp) - st)
            Tmp = Trim(Tmp)
            If Tmp = "" Then GoTo Err_Format2_1

            st = InStr(Tmp, " ")
            If st < 1 Then 'last
                smb1 = Tmp
                Tmp = ""
            Else
                smb1 = Left(Tmp, st - 1)
                If Len(Tmp) = st Then GoTo Err_Format2_1
                Tmp = Right(Tmp, Len(Tmp) - st)
                Tmp = Trim(Tmp)
            End If

            ' A trailing comma is stripped from the pin, and Tmp is set to "," so parsing of this
            ' record ends after this pin.
            If Right(smb1, 1) = "," Then
                smb1 = Left(smb1, Len(smb1) - 1)
                If smb1 = "" Then GoTo Err_Format2_1
                Tmp = ","
            End If

            Smb = Tsp1 & " " & Ref1 & " " & smb1
            ConvertOut.WriteLine(Smb)
            ConvertData += 1

            ' A reference containing a space is logged only after its line has already been
            ' written.
            If InStr(Ref1, " ") > 0 Then  'space
                errMsg = "参照名に空白があります。　エラー 行番号 " & Str(Line_count) & "<-->" & TmpBuf
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "PADS")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(errMsg)
                ConvertErr += 1
            End If
            If InStr(smb1, " ") > 0 Then  'space
                errMsg = "端子名に空白があります。　エラー 行番号 " & Str(Line_count) & "<-->" & TmpBuf
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "PADS")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(errMsg)
                ConvertErr += 1
            End If

            ' An empty Tmp means the record is consumed, so control returns to LOOP_1. Otherwise
            ' the loop continues on the remaining tokens.
            Line = 0
            If Tmp = "" Then
                GoTo LOOP_1
            ElseIf Tmp = "," Then
                Line = 1
                GoTo LOOP_1
            End If
        Loop
' Header errors use resource 11117 and the line number. Control falls through into Err_Format2,
' which appends "<-->" and the raw record.
Err_Format:
        Tmp = UpgradeUtility.ResourcesGetString(11117) + " " + Str(Line_count)
Err_Format2:
        Tmp += ("<-->" + TmpBuf)

        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "PADS")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Tmp)
        ConvertErr += 1
        ' The rest of the faulty record is abandoned.
        GoTo LOOP_1
' Covers an empty pin after the dot or a bare comma, using resource 11118 with the line number.
Err_Format2_1:
        Tmp = "フォーマット　エラー 行番号 " & Str(Line_count)

        Tmp = UpgradeUtility.ResourcesGetString(11118) + " " + Str(Line_count)
        GoTo Err_Format2

' Runtime errors caught by On Error restore the default cursor, report the error and stop
' conversion.
Err_:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Tmp = "Net input of PADS format " + ErrorToString()
        MsgBox(Tmp, 0, UpgradeUtility.ResourcesGetString(1562))
        Exit Function
    End Function

    ''' <summary>
    ''' Writes "*Net", a "*Sig" header for each run of equal trimmed Sig values, lines of "Ref.Tan"
    ''' tokens, and finally "*End".
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        Dim tRef, tsig, oldsig, tmp, TmpRec, tTan As String
        Dim DCount As Short, Line As Integer
        On Error GoTo Err_

        DCount = 0
        tmp = ""
        oldsig = ""

        ConvertOut.WriteLine("*Net")
        For Line = 0 To data.Count - 1 Step 1
            tsig = Trim(data.Item(Line).Sig)
            ' The same signal appearing in separate runs of the list gets one header per run.
            If tsig <> oldsig Then
                If tmp <> "" Then ConvertOut.WriteLine(tmp)
                oldsig = tsig
                tmp = "*Sig " & tsig
                ConvertOut.WriteLine(tmp)
                tmp = ""
                DCount = 0
            End If

            tRef = Trim(data.Item(Line).Ref)
            tTan = Trim(data.Item(Line).Tan)

            TmpRec = tRef & "." & tTan
            DCount = DCount + 1
            ' Lines are limited to 8 pins. On the 9th, the line is flushed and the header
            ' repeated, so 10 VCC pins give a header, 8 pins, a header and 2 pins.
            If DCount = 9 Then
                ConvertOut.WriteLine(tmp)
                tmp = "*Sig " & tsig
                ConvertOut.WriteLine(tmp)
                tmp = ""
                DCount = 1
            End If

            If tmp <> "" Then tmp = tmp & " "
            tmp = tmp & TmpRec
        Next
        ' This flushes the last partial line, which no signal change triggered.
        If tmp <> "" Then ConvertOut.WriteLine(tmp)

        ConvertOut.WriteLine("*End")
        Exit Function
Err_:
        MsgBox(ErrorToString(), , "PADDS エラ－")
    End Function

    ''' <summary>
    ''' Builds help text in order: the title, a template of header and pin lines, notes on the
    ''' format rules, and an example in which VCC is split across two headers.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim samplestr As New List(Of String)

        samplestr.Add(Title())
        samplestr.Add("")
        samplestr.Add("")
        samplestr.Add(Space(10) & "＊Ｓｉｇ△信号名")
        samplestr.Add(Space(10) & "参照名．端子番号△参照名．端子番号△参照名．端子番号")
        samplestr.Add(Space(10) & "＊Ｓｉｇ 信号名")
        samplestr.Add(Space(10) & "参照名．端子番号△参照名．端子番号△参照名．端子番号")
        samplestr.Add(" ")
        samplestr.Add(Space(10) & "先頭に""*""が有り""sig""又は""signal""で無い場合､その行はコメント行とします｡")
        samplestr.Add(Space(10) & "先頭が"" * sig""又は"" * signal""で無い場合は継続となります｡")
        samplestr.Add(Space(10) & "継続は有りませんので、再度同じ信号名を入れて続けて下さい。")
        samplestr.Add(Space(10) & "空白は１つ以上有れば、いくつ空白が有ってもかまいません。")
        samplestr.Add(Space(10) & "．の前後に、いくつ空白が有っても無くてもかまいません。")
        samplestr.Add(" ")
        samplestr.Add(Space(10) & "*Sig VCC")
        samplestr.Add(Space(10) & "U1.2 U2.2 IC1.7 IC2.7")
        samplestr.Add(Space(10) & "*Sig VCC")
        samplestr.Add(Space(10) & "IC3.7 IC4.7 IC5.7 IC6.7")
        samplestr.Add(Space(10) & "*Sig GND")
        samplestr.Add(Space(10) & "U3.7 LCA1.1 U2.12 U2.8 U1.5 J3.4 U4.7 U5.7")
        samplestr.Add(Space(10) & "PH4.4 PH4.6 PH4.8 C2.2 PH3.5 U6.7 C1.2 PH1.5")

        Return samplestr
    End Function
End Class
