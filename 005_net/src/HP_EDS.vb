' Converts an HP-EDS netlist into CADNES lines of the form "signal ref pin", and writes CADNES pin
' data back out in HP-EDS layout. Convert reads one line at a time from Inputs and uses GoTo
' labels in place of loops. NTR carries a signal name from one line to the next when a line ends
' with a comma. Each malformed line is logged to ConvertEOut, with a header written before the
' first entry only, and parsing then resumes at the next line. PutDatas writes the continuation
' commas that Convert reads back.
Imports Common

Public Class HP_EDS
    Inherits _Format

    ''' <summary>
    ''' Returns False only when the very first read fails or a runtime error is trapped. Reaching
    ''' the end of input or a "$END" line returns True.
    ''' </summary>
    Overrides Function Convert() As Boolean
        Dim RCK As Short

        On Error GoTo ErrTrap
        Dim NTR, REC, NOD As Short
        Dim SIG, TRM, IN1, RCT, RCE, RCD As String
        Dim NX As Integer
        Dim NR As String
        NX = 0
        ' Written records and logged errors are counted in these shared fields, which the caller
        ' can inspect after the run.
        ConvertData = 0
        ConvertErr = 0
        NTR = 0
        SIG = ""
        IN1 = "CADNES,HP-EDS netlist"
        ConvertOut.WriteLine(IN1)
' A nonzero RCK on this first read means there is no usable input at all, which is reported as a
' failure.
Low:    IN1 = Inputs.GetRecode(RCK)
        If RCK <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        NR = IN1
        IN1 = NetDef.Tabsp(IN1)
        If IN1 = "" Then GoTo Low
        NX = NX + 1
        ' The "Net list:" header is optional. Any other first line is parsed directly as data.
        If IN1 <> "Net list:" Then GoTo Line_506
' From here on, a nonzero RCK is treated as a normal end of input.
Line_500: IN1 = Inputs.GetRecode(RCK)
        If RCK <> 0 Then
            Convert = True
            Exit Function
        End If
        NR = IN1
        If IN1 = "" Then GoTo Line_500
        NX = NX + 1
        If Right(IN1, 4) = "$END" Then
            Convert = True
            Exit Function
        End If
        ' Lines ending in "*" are skipped; this check is made on the raw line, before NetDef.Tabsp
        ' runs.
        If Right(IN1, 1) = "*" Then GoTo Line_500
        IN1 = NetDef.Tabsp(IN1)
        If IN1 = "" Then GoTo Line_500
' A trailing comma means the next line continues this signal. The trailing "," or ";" is then
' removed, so the items can be split cleanly.
Line_506: If Right(IN1, 1) = "," Then
            REC = 1
        Else
            REC = 0
        End If
        If Right(IN1, 1) = "," Or Right(IN1, 1) = ";" Then IN1 = Left(IN1, Len(IN1) - 1)
        IN1 = Trim(IN1)
        ' On a continuation line, SIG still holds the previous signal name and the line holds only
        ' items.
        If NTR <> 0 Then GoTo Line_511
        NOD = InStr(IN1, " ")
        ' A missing space, or one at position 1, leaves no signal name, and the line is logged as
        ' an error.
        If NOD < 1 OrElse NOD <= 1 Then GoTo Line_512
        SIG = Trim(Left(IN1, NOD - 1))
        If SIG = "" Or Len(IN1) = NOD Then GoTo Line_513
        If InStr(SIG, " ") > 0 Then
            RCT = UpgradeUtility.ResourcesGetString(8474) & " " & Str(NX) & "<-->" & NR
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "HP-EDS")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(RCT)
            ConvertErr = ConvertErr + 1
        End If
        IN1 = Right(IN1, Len(IN1) - NOD)
        IN1 = Trim(IN1)
' Splits each "REF.PIN" item at the first dot. Spaces around "." and "," are trimmed, so "U9 . 6"
' yields ref "U9" and pin "6".
Line_511: NOD = InStr(IN1, ".")
        If NOD < 1 Then GoTo Line_513
        If NOD > 1 Then
            TRM = Trim(Left(IN1, NOD - 1))
        Else
            IN1 = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & SIG & vbCr & Str(NX)
            GoTo Line_403
        End If
        If Len(IN1) = NOD Then
            IN1 = UpgradeUtility.ResourcesGetString(5444) & " REF= " & TRM & vbCr & Str(NX)
            GoTo Line_403
        End If
        IN1 = Right(IN1, Len(IN1) - NOD)
        IN1 = Trim(IN1)
        ' Without a comma, the rest of the line is the last pin, and IN1 is emptied to end the
        ' item loop.
        NOD = InStr(IN1, ",")
        If NOD < 1 Then
            RCE = Trim(IN1)
            If RCE = "" Then
                IN1 = UpgradeUtility.ResourcesGetString(5444) & " REF= " & TRM & vbCr & Str(NX)
                GoTo Line_403
            Else
                IN1 = ""
            End If
        Else
            RCE = Trim(Left(IN1, NOD - 1))
            If RCE = "" Then GoTo Line_513
            IN1 = Right(IN1, Len(IN1) - NOD)
            IN1 = Trim(IN1)
        End If
        ' Example: "VCC       U1.20,U2.20," gives "VCC U1 20", then "VCC U2 20", and sets NTR to
        ' 1.
        RCD = SIG & " " & TRM & " " & RCE
        ConvertOut.WriteLine(RCD)
        ConvertData = ConvertData + 1
        ' A space inside the ref or the pin only adds a warning; the record above has already been
        ' written.
        If InStr(TRM, " ") > 0 Then
            RCT = UpgradeUtility.ResourcesGetString(8475) & " " & Str(NX) & "<-->" & NR & vbCr & " REF= " & TRM
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "HP-EDS")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(RCT)
            ConvertErr = ConvertErr + 1
        End If
        If InStr(RCE, " ") > 0 Then
            RCT = UpgradeUtility.ResourcesGetString(8476) & " " & Str(NX) & "<-->" & NR & vbCr & " REF = " & TRM & " PIN = (" & RCE & ")"
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "HP-EDS")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(RCT)
            ConvertErr = ConvertErr + 1
        End If
        If IN1 <> "" Then GoTo Line_511
        ' NTR takes REC's value, so a line ending in ";" or with no trailing comma makes the next
        ' line start a new signal.
        If REC <> 0 Then
            NTR = 1
            GoTo Line_500
        Else
            NTR = 0
            GoTo Line_500
        End If
Line_512: IN1 = UpgradeUtility.ResourcesGetString(11117) & " " & Str(NX)
' Appends the raw input line to the message. The rest of that line is discarded, and NTR keeps its
' current value.
Line_403: IN1 = IN1 & "<-->" & NR
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "HP-EDS")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(IN1)
        ConvertErr = ConvertErr + 1
        GoTo Line_500
Line_513: IN1 = UpgradeUtility.ResourcesGetString(11118) & " " & Str(NX)
        GoTo Line_403
' Restores the cursor, shows the runtime error and reports failure.
ErrTrap: System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        RCT = "Ne Input of HP-EDS format " & ErrorToString()
        MsgBox(RCT, , UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function

    ''' <summary>
    ''' Registers the display name and the format index for this converter.
    ''' </summary>
    Overrides Sub Initialize()
        FormatName = "HP-EDS"
        FormatIndex = 15
    End Sub

    ''' <summary>
    ''' Starts a new net each time the trimmed Sig differs from the previous record, so records for
    ''' one signal must be adjacent. An empty list writes only the header.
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
        ConvertOut.WriteLine("Net list:")
        Dim s As Integer = 0
        For rec = s To data.Count - 1
            sig = Trim(data(rec).Sig)
            ref = Trim(data(rec).Ref)
            tan = Trim(data(rec).Tan)
            If sig <> before Then
                before = sig
                If net <> "" Then ConvertOut.WriteLine(net & ";")
                ' The signal name is padded to 10 columns, or followed by one space if it is 10 or
                ' more characters long.
                If Len(sig) < 10 Then
                    net = sig + Space(10 - Len(sig))
                Else
                    net = sig + " "
                End If
            End If
            pin = ref + "." + tan
            ' If adding the pin would push the line past 70 characters, and it already holds a
            ' pin, the line ends with "," and a 10-space continuation line starts. Example: 66 +
            ' "U12.3" (5) = 71 wraps.
            If Len(net) + Len(pin) > 70 And Right(net, 1) <> " " Then
                ConvertOut.WriteLine(net + ",")
                net = Space(10)
            End If
            ' A trailing space means the line holds no pin yet, so no leading comma is added.
            If Right(net, 1) <> " " Then
                net = net + "," + pin
            Else
                net = net + pin
            End If
        Next rec
        If net <> "" Then ConvertOut.WriteLine(net & ";")
        Exit Function
ErrTrap: MsgBox(ErrorToString(), , "HP エラ－")
    End Function

    ''' <summary>
    ''' Builds the help text shown for this format: a title, a layout template with notes, and
    ''' example nets.
    ''' </summary>
    Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title())
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "Ｎｅｔ△ｌｉｓｔ：")
        Sample.Add(Space(10) & "信号名△△△△参照名．端子番号，参照名．端子番号，参照名．端子番号，")
        Sample.Add(Space(10) & "△△△△△△△参照名．端子番号，参照名．端子番号；")
        Sample.Add(" ")
        Sample.Add(Space(10) & "Net list:の行は無くともフォ－マット指定で処理出来ます。")
        Sample.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        Sample.Add(Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。")
        Sample.Add(Space(10) & "継続しない場合は""；""で終わります。")
        Sample.Add(" ")
        Sample.Add(" ")
        Sample.Add(Space(10) & "Net list:")
        Sample.Add(Space(10) & "VCC       U1.20,U2.20,U3.20,U4.14,")
        Sample.Add(Space(10) & "          U5.14 , U6.14 , U7.16 ;")
        Sample.Add(Space(10) & "GND       U1.10, U2.10, U3.10, U4.7,")
        Sample.Add(Space(10) & "          U5.7, U6.7, U7.8;")
        Sample.Add(Space(10) & "SELECT    CN4.40,RN15.6,RN16.3,U62.12;")
        Sample.Add(Space(10) & "CLK       U10.4 , U13.4 , U9 . 6 ;")
    End Function
End Class
