' Converts an Intergraph %NET netlist into CADNES "signal ref pin" lines, and writes pin data back
' as a %NET section ending in "$". Convert skips lines until it finds %NET, then parses each line
' as a signal name followed by space-separated "REF-PIN" items. STS remembers whether a line ended
' with a comma, in which case the next line continues the same signal. Bad lines go to
' ConvertEOut, with a header written before the first entry only, and parsing then resumes.
' PutDatas emits the same item layout and the same comma continuation rule.
Imports Common

Public Class Inter
    Inherits _Format

    ''' <summary>
    ''' Convert is preset to True, so reaching the end of input, "$", "-1" or "%PART" returns
    ''' success. False comes only from a missing %NET section or a trapped runtime error.
    ''' </summary>
    Overrides Function Convert() As Boolean
        Dim RCK As Short

        On Error GoTo ErrTrap
        Dim X As Integer
        Dim NC, STS As Short
        Dim NI, STM, RCT, RCD, Buf, TRM, RCE As String
        Dim SIG As String = ""
        ConvertData = 0
        ConvertErr = 0
        Convert = True
        STS = 0
        STM = "CADNES,INTERGRAPH netlist"
        ConvertOut.WriteLine(STM)
L65:    STM = Inputs.GetRecode(RCK)
        If RCK <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        NI = STM
        STM = NetDef.Tabsp(STM)
        If STM = "" Then GoTo L65
        X = X + 1
        ' Leading comment lines starting with "*" are skipped before the %NET check.
        If UpgradeUtility.LeftB(STM, 1) = "*" Then GoTo L65
        ' The %NET match ignores case. If the first line is not %NET, lines are discarded until
        ' one is, and reaching the end of input first is reported as a failure.
        If UCase(STM) <> "%NET" Then
L90:        STM = Inputs.GetRecode(RCK)
            If RCK <> 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2149), , UpgradeUtility.ResourcesGetString(1562))
                Convert = False
                Exit Function
            End If
            NI = STM
            If STM = "" Then GoTo L90
            X = X + 1
            STM = NetDef.Tabsp(STM)
            If UCase(STM) <> "%NET" Then GoTo L90
        End If
L100:   STM = Inputs.GetRecode(RCK)
        If RCK <> 0 Then Exit Function
        NI = STM
        If STM = "" Then GoTo L100
        X = X + 1
        STM = NetDef.Tabsp(STM)
        If STM = "" Then GoTo L100
        If STM = "$" Or STM = "-1" Then Exit Function
        If UCase(STM) = "%PART" Then Exit Function
        ' Any other "%" section line is skipped without ending the net section.
        If Left(STM, 1) = "%" Then GoTo L100
        ' When STS is set, the line has no signal name, and SIG still holds the previous one.
        If STS <> 0 Then GoTo L113
        Buf = ""
        NC = InStr(STM, " ")
        If NC < 1 OrElse NC <= 1 Then GoTo Line_513
        Buf = Trim(Left(STM, NC - 1))
        ' A "*" in the signal position reuses the previous signal name.
        If Buf <> "*" Then SIG = Buf
        ' Names starting with a digit get an "S" prefix, so "100" becomes "S100".
        If UpgradeUtility.LeftB(SIG, 1) > "/" And UpgradeUtility.LeftB(SIG, 1) < ":" Then SIG = "S" + SIG
        If Len(STM) = NC Then GoTo Line_513
        STM = Right(STM, Len(STM) - NC)
        STM = Trim(STM)
' Each pass takes one "REF-PIN" item. Spaces around the dash are trimmed, so "IC6 -7" yields ref
' "IC6" and pin "7".
L113:   Do
            TRM = ""
            RCE = ""
            NC = InStr(STM, "-")
            If NC < 1 Then GoTo L111
            If NC > 1 Then
                TRM = Trim(Left(STM, NC - 1))
            Else
                STM = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & SIG & vbCr & Str(X)
                GoTo L403
            End If
            If TRM = "" Then GoTo L111
            ' Unlike the pin check below, a space in the ref rejects the item. The message already
            ' holds the raw line, so control jumps past the append at L403.
            If InStr(TRM, " ") > 0 Then
                STM = UpgradeUtility.ResourcesGetString(8475) & " " & Str(X) & "<-->" & NI & vbCr & " REF= " & TRM
                GoTo L404
            End If
            If Len(STM) = NC Then
                STM = UpgradeUtility.ResourcesGetString(5444) & " REF= " & TRM & vbCr & Str(X)
                GoTo L403
            End If
            STM = Right(STM, Len(STM) - NC)
            STM = Trim(STM)
            NC = InStr(STM, " ")
            ' A final item that ends in "," has the comma removed, and STM is left as ",", which
            ' ends the loop as a continuation.
            If NC < 1 Then
                RCE = Trim(STM)
                If RCE = "" Or RCE = "," Then GoTo L111
                If Right(RCE, 1) = "," Then
                    RCE = Left(RCE, Len(RCE) - 1)
                    STM = ","
                Else
                    STM = ""
                End If
            Else
                RCE = Trim(Left(STM, NC - 1))
                STM = Right(STM, Len(STM) - NC)
                STM = Trim(STM)
            End If
            ' Example: "VCC   R2-1 IC3-7," writes "VCC R2 1" and "VCC IC3 7", then sets STS to 1.
            RCD = SIG & " " & TRM & " " & RCE
            ConvertOut.WriteLine(RCD)
            ConvertData = ConvertData + 1
            If InStr(RCE, " ") > 0 Then
                RCT = UpgradeUtility.ResourcesGetString(8476) & " " & Str(X) & "<-->" & NI & vbCr & " REF = " & TRM & " PIN = (" & RCE & ")"
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "INTER GRAPH")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(RCT)
                ConvertErr = ConvertErr + 1
            End If
            ' An empty remainder ends the line without a continuation, so the next line must start
            ' with a signal name.
            If STM = "" Then
                STS = 0
                GoTo L100
            End If
        Loop While STM <> ","
        STS = 1
        GoTo L100
Line_513: STM = UpgradeUtility.ResourcesGetString(11117) & " " & Str(X)
' Appends the raw line to the message. The rest of that line is dropped, and STS is left
' unchanged.
L403:   STM = STM & "<-->" & NI
L404:   If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "INTER GRAPH")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(STM)
        ConvertErr = ConvertErr + 1
        GoTo L100
L111:   STM = UpgradeUtility.ResourcesGetString(11118) & " " & Str(X)
        GoTo L403
' Restores the cursor, shows the runtime error and reports failure.
ErrTrap: System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        RCT = "Net input of INTER GRAPH format " & ErrorToString()
        MsgBox(RCT, , UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function

    ''' <summary>
    ''' Takes the display name from resources and registers format index 5.
    ''' </summary>
    Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(1544)
        FormatIndex = 5
    End Sub

    ''' <summary>
    ''' Groups adjacent records by trimmed Sig, so records for one signal must be contiguous. Items
    ''' are written as "ref-tan", separated by single spaces.
    ''' </summary>
    Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean
        Dim rec As Integer

        On Error GoTo ErrTrap
        Dim before As String = ""
        Dim net As String = ""
        Dim sig As String
        Dim ref As String
        Dim tan As String
        Dim pin As String
        ConvertOut.WriteLine("%NET")
        Dim s As Integer = 0
        For rec = s To data.Count - 1
            sig = Trim(data(rec).Sig)
            ref = Trim(data(rec).Ref)
            tan = Trim(data(rec).Tan)
            If sig <> before Then
                before = sig
                If net <> "" Then ConvertOut.WriteLine(net)
                ' Pads the signal name to 10 columns, or adds one space after a name of 10 or more
                ' characters.
                If Len(sig) < 10 Then
                    net = sig + Space(10 - Len(sig))
                Else
                    net = sig + " "
                End If
            End If
            pin = ref + "-" + tan
            ' If adding the pin would push a line that already holds a pin past 70 characters, the
            ' line is ended with ",", which Convert treats as a continuation. The next line starts
            ' with 10 spaces instead of a name.
            If Len(net) + Len(pin) > 70 And Right(net, 1) <> " " Then
                ConvertOut.WriteLine(net + ",")
                net = Space(10)
            End If
            If Right(net, 1) <> " " Then net = net + " "
            net = net + pin
        Next rec
        ' The last net is written unconditionally, so an empty list yields "%NET", a blank line,
        ' then "$".
        ConvertOut.WriteLine(net)
        ConvertOut.WriteLine("$")
        Exit Function
ErrTrap: MsgBox(ErrorToString(), , "Intergraph エラ－")
    End Function

    ''' <summary>
    ''' Builds the help text for this format: a title, a layout template with notes, and a %PART and
    ''' %NET example.
    ''' </summary>
    Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title())
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "％ＮＥＴ")
        Sample.Add(Space(10) & "信号名△△△参照名－端子番号△参照名－端子番号△参照名－端子番号，")
        Sample.Add(Space(10) & "△△△△△△参照名－端子番号△参照名－端子番号")
        Sample.Add(Space(10) & "  ・")
        Sample.Add(Space(10) & "信号名△△△参照名－端子番号△参照名－端子番号△参照名－端子番号")
        Sample.Add(Space(10) & "信号名△△△参照名－端子番号△参照名－端子番号△参照名－端子番号")
        Sample.Add(Space(10) & "＊△△△△△参照名－端子番号△参照名－端子番号△参照名－端子番号")
        Sample.Add(Space(10) & "  ・")
        Sample.Add(Space(10) & "  ・")
        Sample.Add(Space(10) & "＄")
        Sample.Add(" ")
        Sample.Add(Space(10) & """ - ""の両側に空白が有っても無くても同じです。")
        Sample.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。")
        Sample.Add(Space(10) & "%NETの行は無くてもフォ－マット指定で処理出来ます。")
        Sample.Add(" ")
        Sample.Add(" ")
        Sample.Add(Space(10) & "%PART")
        Sample.Add(Space(10) & "100       R1")
        Sample.Add(Space(10) & "10K       R2")
        Sample.Add(Space(10) & "10UF      C1")
        Sample.Add(Space(10) & "NPN       Q1")
        Sample.Add(Space(10) & "%NET")
        Sample.Add(Space(10) & "S0001 IC5-2 R2-2")
        Sample.Add(Space(10) & "S0002 Q1-1 R1-2 C1-1")
        Sample.Add(Space(10) & "VCC   R2-1 IC3-7 IC4-7 IC5-7,")
        Sample.Add(Space(10) & "      IC6 -7")
        Sample.Add(Space(10) & "GND   Q1-3 C1-2")
        Sample.Add(Space(10) & "*     IC3-14 IC4-14")
        Sample.Add(Space(10) & "$")
    End Function
End Class
