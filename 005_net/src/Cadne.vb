' Converts a netlist in which each net is introduced either by a NODE/NODENAME line or by a line
' starting with "/" or "NN" and followed by reference/pin pairs. Convert writes one "net reference
' pin" line to ConvertOut per connection and logs malformed lines to ConvertEOut. PutDatas writes
' such a netlist back from a pin list. Convert is a GoTo state machine: the NODE form runs through
' L_3, L_7 and L_4, the other form through L_10 and L_12. The variables net (current net name),
' ltype (continuation flag) and gnet (line counter used in messages) carry state between lines.
Option Strict Off
Option Explicit On


Public Class Cadne
	Inherits net._Format
	
	''' <summary>
	''' Sets the display name from a resource string and the index under which this format is
	''' registered.
	''' </summary>
	Public Overrides Sub Initialize()
		FormatName = Common.UpgradeUtility.ResourcesGetString(1824)
		FormatIndex = 2
	End Sub
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo Err_Renamed
		Dim wk As String
		Dim subname, ch, net, pin, buf, msg As String
		Dim retcode As Short
		Dim ct, ltype, sp As Short
		Dim gnet As Integer
		' ConvertData counts connections written and ConvertErr counts logged errors; the
		' error-file heading is written only while ConvertErr is still 0.
		ConvertData = 0
		ConvertErr = 0
		ltype = 0
		
		wk = "CADNES,CADNETIX/SCICRDS netlist"
		ConvertOut.WriteLine((wk))

		net = ""

		'---	start
		Do 
			wk = Inputs.GetRecode(retcode)
			If retcode Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				Exit Function
			End If
			ch = wk
			wk = NetDef.Tabsp(wk)
		Loop Until wk <> ""
		gnet = gnet + 1
		
		'---	header skipping
		If (wk = "NET LIST") Or (wk = "PARTS LIST") Then 
            If wk <> "NET LIST" Then
                Do
                    wk = Inputs.GetRecode(retcode)
                    If retcode Then
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                        Exit Function
                    End If
                    ch = wk
                    wk = NetDef.Tabsp(wk)
                    If wk = "" Then
                        Continue Do
                    End If
                    gnet = gnet + 1
                Loop Until wk = "NET LIST"
            End If
            '----	net

            Do
                wk = Inputs.GetRecode(retcode)
                ' A read failure here ends the conversion with no message, unlike the header loops
                ' above.
                If retcode Then
                    Exit Function
                End If
                ch = wk
                If wk = "" Then
                    Continue Do
                End If
                gnet = gnet + 1
                wk = NetDef.Tabsp(wk)
            Loop While wk = ""
        End If
		'-----	node name
		If wk = "EOS" Then
            Exit Function
        End If
        ' InStr(...) = 1 accepts both "NODE" and "NODENAME", and this first line fixes which of
        ' the two forms is parsed.
        If InStr(wk, "NODE") = 1 Then
            GoTo L_7
        End If
        GoTo L_12

L_3:
        wk = Inputs.GetRecode(retcode)
        If retcode Then
            Exit Function
        End If
        ch = wk
        If wk = "" Then
            GoTo L_3
        End If
        gnet = gnet + 1
        wk = NetDef.Tabsp(wk)
        '-----	search "NODE"
        If wk = "" Then
            GoTo L_3
        End If
        If wk = "EOS" Then
            Exit Function
        End If
        ' ltype = 1 means the previous pin line ended with "$", so this line is read as pins even
        ' if it starts with NODE.
        If ltype Then
            GoTo L_4
        End If
        ct = InStr(wk, "NODE")
        If ct <> 1 Then
            GoTo L_4
        End If
' Example: "NODENAME VCC $" keeps "VCC $" after the first space, finds "$" at position 5 and sets
' net to "VCC"; a line with no "$", or with "$" as the first character, goes to L_26.
L_7:
        '   node define
        net = ""
        sp = InStr(wk, " ")
        If sp < 1 OrElse Len(wk) = sp Then
            GoTo L_26
        End If
        wk = Right(wk, Len(wk) - sp)
        wk = Trim(wk)
        sp = InStr(wk, "$")
        If sp < 2 Then
            GoTo L_26
        End If
        net = Trim(Left(wk, sp - 1))
        If net = "" Then
            wk = Common.UpgradeUtility.ResourcesGetString(3099) & " " & Str(gnet)
            GoTo L_28
        End If
        ' A valid one-word net name is held, and the following lines supply its pins.
        If InStr(net, " ") <= 0 Then
            GoTo L_3
        End If
        ' A net name containing a space is logged but left in net, so each later pin line fails at
        ' L_27 until the next NODE line resets net.
        msg = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(gnet) & "<-->" & ch
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CADNETIX/SCICRDSﾞ")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(msg)
        ConvertErr = ConvertErr + 1
        GoTo L_3

' Example: with net "2", "IC132      10 IC9         4" writes "2 IC132 10", then "2 IC9 4", and
' ends with wk empty.
L_4:
        '   pin list
        Do
            subname = ""
            pin = ""
            sp = InStr(wk, " ")
            ' A line with no space, or one that starts with a space, cannot hold a reference/pin
            ' pair and is logged as an error.
            If sp < 1 OrElse sp <= 1 Then
                GoTo L_27
            End If
            subname = Trim(Left(wk, sp - 1))
            If Len(wk) = sp Then
                GoTo L_27
            End If
            wk = Right(wk, Len(wk) - sp)
            wk = Trim(wk)
            sp = InStr(wk, " ")
            If sp < 1 Then
                pin = Trim(wk)
                If pin = "" Then
                    GoTo L_27
                End If
                wk = ""
            Else
                pin = Trim(Left(wk, sp - 1))
                wk = Right(wk, Len(wk) - sp)
                wk = Trim(wk)
            End If
            If net = "" OrElse InStr(net, " ") > 0 Then
                GoTo L_27
            End If
            '   output
            buf = net & " " & subname & " " & pin
            ConvertOut.WriteLine(buf)
            ConvertData = ConvertData + 1
            If wk = "" Then
                ' A line that ends after a pin closes the continuation, so the next line must
                ' start a new NODE or is read as pins anyway.
                ltype = 0
                GoTo L_3
            End If
        Loop While wk <> "$"
        ' The loop stops only when the remainder is exactly "$", which marks that the next line
        ' continues the same net.
        ltype = 1
        GoTo L_3

		'----	others
L_10:
		' L_10 reads the next line for the slash/NN form, skipping blank lines and stopping at
		' "EOS".
		wk = Inputs.GetRecode(retcode)
		If retcode Then
			Exit Function
		End If
		ch = wk
		If wk = "" Then
			GoTo L_10
		End If
		gnet = gnet + 1
		wk = NetDef.Tabsp(wk)
		If wk = "" Then
			GoTo L_10
		End If
		If wk = "EOS" Then
			Exit Function
		End If

L_12:
        ' The first token is discarded and the second becomes the net, so "/X N1 R1 1" gives net
        ' "N1" and pins "R1 1"; if there is a single token, that whole token, including its
        ' prefix, becomes net.
        If (Left(wk, 1) = "/") Or (Left(wk, 2) = "NN") Then
            sp = InStr(wk, " ")
            If sp < 1 Then
                net = wk
                GoTo L_10
            End If
            If Len(wk) = sp Then
                GoTo L_18
            End If
            wk = Right(wk, Len(wk) - sp)
            wk = NetDef.Tabsp(wk)
            sp = InStr(wk, " ")
            If sp < 1 Then
                net = wk
                GoTo L_10
            End If
            net = Left(wk, sp - 1)
            wk = Right(wk, Len(wk) - sp)
            wk = Trim(wk)
        End If
        ' Lines that do not start with "/" or "NN" add pins to the net held from an earlier line.
        Do
            subname = ""
            pin = ""
            sp = InStr(wk, " ")
            If sp < 1 OrElse sp <= 1 Then
                GoTo L_18
            End If
            subname = Trim(Left(wk, sp - 1))
            If Len(wk) = sp Then
                GoTo L_18
            End If
            wk = Right(wk, Len(wk) - sp)
            wk = Trim(wk)
            sp = InStr(wk, " ")
            If sp < 1 Then
                pin = Trim(wk)
                If pin = "" Then
                    GoTo L_18
                End If
                wk = ""
            Else
                pin = Trim(Left(wk, sp - 1))
                wk = Right(wk, Len(wk) - sp)
                wk = Trim(wk)
            End If
            ' Pins that appear before any net is named are logged, and the rest of that line is
            ' dropped.
            If net = "" Then
                wk = Common.UpgradeUtility.ResourcesGetString(3099) & " " & Str(gnet)
                wk = wk & "<-->" & ch
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CADNETIX/SCICRDSﾞ")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(wk)
                ConvertErr = ConvertErr + 1
                GoTo L_10
            End If
            If InStr(net, " ") > 0 Then
                GoTo L_18
            End If
            '   output
            buf = net & " " & subname & " " & pin
            ConvertOut.WriteLine(buf)
            ConvertData = ConvertData + 1
        Loop Until (wk = "") Or (wk = "$")
        GoTo L_10

' L_26 and L_27 both go through L_28, which appends the raw line and returns to the NODE-form
' reader L_3.
L_26:
        wk = Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(gnet)
L_28:
        wk = wk & "<-->" & ch
        ' The heading, which holds the input name and the date, is written to the error file only
        ' before the first error.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CADNETIX/SCICRDSﾞ")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(wk)
        ConvertErr = ConvertErr + 1
        GoTo L_3

L_27:
        wk = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(gnet)
        GoTo L_28

        '----	end error
L_18:
        ' L_18 does the same as L_27 but resumes at L_10 so that slash/NN parsing continues.
        wk = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(gnet)
        wk = wk & "<-->" & ch
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CADNETIX/SCICRDSﾞ")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(wk)
        ConvertErr = ConvertErr + 1
        GoTo L_10

Err_Renamed: ' Errrorhandling
        ' Any runtime error restores the cursor and shows the error text in a message box.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        wk = "Net input of CADNETIX/SCICRDS format: " & ErrorToString()
        MsgBox(wk, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Exit Function
    End Function

    ''' <summary>
    ''' Writes a NODE block whenever Sig differs from the previous entry, so only adjacent entries
    ''' are merged; a Sig that reappears later gets a second block.
    ''' </summary>
    Public Overrides Function PutDatas(data As List(Of Common.PINLIST)) As Boolean
        On Error GoTo trap
        Dim j As Integer
        Dim rfdes, wk, snam, df As String
        Dim n As String
        snam = ""
        df = ""
        ConvertOut.WriteLine("NET LIST")
        For j = 0 To data.Count - 1
            rfdes = Trim(data(j).Sig)
            n = Trim(data(j).Ref)
            Dim t As String = Trim(data(j).Tan)
            If rfdes <> snam Then
                If df <> "" Then
                    ' The pending pin line closes the previous node without " $", which marks the
                    ' end of that net.
                    ConvertOut.WriteLine(df)
                End If
                ConvertOut.WriteLine("NODE    " + rfdes + " $")
                snam = rfdes
                df = ""
            End If

            ' Example: "IC9" is padded to 9 characters and pin "4" is right-aligned to 4, giving a
            ' 13-character field; a reference longer than 8 characters gets just one trailing
            ' space.
            If Len(n) > 8 Then
                n = n & " "
            Else
                n = n & Space(9 - Len(n))
            End If

            If Len(t) < 4 Then
                t = Space(4 - Len(t)) & t
            End If

            wk = n & t
            ' With 13-character fields plus a leading space, five fields make 70 characters; the
            ' sixth would reach 83 > 75, so the line is flushed with " $" to continue.
            If Len(df) + Len(wk) > 75 Then
                ConvertOut.WriteLine(df + " $")
                df = ""
            End If
            df = df & " " & wk
        Next
        ' With empty data this still writes "NET LIST", an empty line and "EOS".
        ConvertOut.WriteLine(df)
        ConvertOut.WriteLine("EOS")
        Exit Function

trap:
        MsgBox(ErrorToString(), , "CADNETIX エラ－")
    End Function

    ''' <summary>
    ''' Returns display lines: the title, a full-width layout of the format, notes on spacing and
    ''' "$" continuation, and a worked example with a PARTS LIST and a NET LIST.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ret As New List(Of String)
        ret.Add(Title)
        ret.Add("")
        ret.Add("")

        ret.Add(Space(10) & "ＮＥＴ△ＬＩＳＴ")
        ret.Add(Space(10) & "ＮＯＤＥ△△△信号名△＄")
        ret.Add(Space(10) & "（又は、ＮＯＤＥＮＡＭＥ）")
        ret.Add(Space(10) & "△△△参照名△△△端子番号△△△参照名△△△端子番号＄")
        ret.Add(Space(10) & "△△△参照名△△△端子番号△△△参照名△△△端子番号")
        ret.Add(Space(10) & "      ・")
        ret.Add(Space(10) & "      ・")
        ret.Add(Space(10) & "ＥＯＳ")

        ret.Add(" ")
        ret.Add(Space(10) & "先頭の空白はいりません。後の空白は一つ以上必要です。")
        ret.Add(Space(10) & "最後に""＄""が有ると次のデ－タに継続するとみなします。")
        ret.Add(Space(10) & "NET LISTの行は無くてもフォ－マット指定で処理出来ます。")

        ret.Add(" ")
        ret.Add(Space(10) & "PARTS LIST")
        ret.Add(Space(10) & "100       100     R1")
        ret.Add(Space(10) & "10K       10K     R2")
        ret.Add(Space(10) & "10UF  10UF        C1")
        ret.Add(Space(10) & "NPN       NPN     Q1")
        ret.Add(Space(10) & "EOS")

        ' The example uses both NODE and NODENAME headings and wraps long nets with a trailing
        ' "$", which matches the layout PutDatas produces.
        ret.Add(Space(10) & "NET LIST")
        ret.Add(Space(10) & "NODE     1 $")
        ret.Add(Space(10) & "CN2        47 IC118       2")
        ret.Add(Space(10) & "NODE     2 $")
        ret.Add(Space(10) & "IC104       9 IC120      10 IC123      10 IC126      10 IC129      10 $")
        ret.Add(Space(10) & "IC132      10 IC9         4")
        ret.Add(Space(10) & "NODE     3 $")
        ret.Add(Space(10) & "CN1         7 IC119       2")
        ret.Add(Space(10) & "NODENAME VCC $")
        ret.Add(Space(10) & "IC100      13 IC100      14 IC85       13 IC85       14 IC86       13 $")
        ret.Add(Space(10) & "IC99       13 IC99       14 Q2          2")
        ret.Add(Space(10) & "NODENAME GND $")
        ret.Add(Space(10) & "C100        1 C101        2 C102        2 C103        2 C104        2 $")
        ret.Add(Space(10) & "IC99        8 IC9         7 Q1          1 Q2          1 TM2         1")
        ret.Add(Space(10) & "NODE   136 $")
        ret.Add(Space(10) & "IC108      11 IC1        11")
        ret.Add(Space(10) & "EOS")

        Return ret
    End Function

End Class
