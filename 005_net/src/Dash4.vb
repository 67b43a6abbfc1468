' Converts between DASH 4 netlist text and the common netlist form. Convert checks the NETLIST,4
' header, then writes one "signal ref pin" line to ConvertOut for each PIN record, using the
' signal from the latest SIG record. Bad records are logged to ConvertEOut and the conversion
' carries on. PutDatas goes the other way and writes a DASH 4 file from a list of PINLIST entries;
' Sample supplies help text. The ConvertOut and ConvertEOut writers and the ConvertData and
' ConvertErr counters are shared state, and ConvertErr being zero is what triggers the error log's
' header.
Imports Common

Public Class Dash4
    Inherits _Format
    ' DASH4 NETLIST
    Public Overrides Function Convert() As Boolean
        ' Any runtime error jumps to fmt4_err, which restores the cursor, shows the error text and
        ' returns False.
        On Error GoTo fmt4_err
        Dim ct, p, sig2, pin2, ref, rb2 As String
        Dim i As Short, n As Integer
        Dim rcod As Short

        ' n is the line number quoted in error messages; it counts the header and each non-blank
        ' record, so blank lines are not counted.
        n = 1 : ConvertData = 0 : ConvertErr = 0

        ct = Inputs.GetRecode(rcod)
        If rcod <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        ct = Trim(ct)
        ' The trimmed first record must be exactly NETLIST,4; anything else aborts before any
        ' output is written.
        If ct <> "NETLIST,4" Then
            MsgBox("Invalid DASH 4 format", , "エラー")
            Convert = False
            Exit Function
        End If
        ' rb2 holds the current signal name that each PIN line is written under, and stays empty
        ' until the first SIG record.
        rb2 = ""
        ct = "CADNES, " & "Dash4 netlist"
        ConvertOut.WriteLine(ct)

' Fmt4a scans for the first SIG or PIN record and discards other records such as DATE, DWG, SYM
' and D. p keeps the raw text for error messages.
Fmt4a:
        ct = Inputs.GetRecode(rcod)
        If rcod <> 0 Then
            Convert = False
            Exit Function
        End If
        p = ct
        If ct = "" Then GoTo Fmt4a
        n = n + 1
        ct = Tabsp(ct)
        If ct = "" Then GoTo Fmt4a
        If Left(ct, 4) = "PIN," Then GoTo Fmt4c
        If Left(ct, 4) = "SIG," Then GoTo Fmt4b
        GoTo Fmt4a

' A SIG record's fields are bus, bus attribute, use count and signal name. Each step takes the
' text before the next comma and then drops through that comma. A missing comma, or a line that
' ends at a comma, jumps to Fmt4_3.
Fmt4b:
        sig2 = ""
        rb2 = ""
        ref = ""
        pin2 = ""
        ct = Right(ct, Len(ct) - 4) '"SIG,"
        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4_3 '<BUS>,
        If i > 1 Then sig2 = Trim(Microsoft.VisualBasic.Left(ct, i - 1))
        If Len(ct) = i Then GoTo Fmt4_3
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4_3 '<BUSATTR>,
        If i > 1 Then pin2 = Trim(Microsoft.VisualBasic.Left(ct, i - 1))

        If Len(ct) = i Then GoTo Fmt4_3
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4_3 '<NO.OF USE DWG>,
        If i > 1 Then pin2 = Trim(Microsoft.VisualBasic.Left(ct, i - 1))

        If Len(ct) = i Then GoTo Fmt4_3
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4_3 '<SIGNAL NAME>,
        If i > 1 Then rb2 = Trim(Microsoft.VisualBasic.Left(ct, i - 1))

        ' The signal name is the bus followed by the name. "SIG,A0-A19,5,1-1,A0,5,1-1" gives sig2
        ' "A0-A19" and rb2 "A0", which combine to "A0-A19A0". "SIG,,,,***037021001,147,1-1" gives
        ' "***037021001".
        If rb2 = "" And sig2 = "" Then
            ct = UpgradeUtility.ResourcesGetString(3099) & " " & Str(n)
            GoTo Fmt5_err1
        End If

        rb2 = sig2 & rb2
        If rb2 = "" Then
            ct = UpgradeUtility.ResourcesGetString(3099) & " " & Str(n)
            GoTo Fmt5_err1
        End If

        ' A space inside the name is logged with the raw line, but the name is kept and following
        ' PIN lines still use it.
        If InStr(rb2, " ") > 0 Then
            p = UpgradeUtility.ResourcesGetString(8474) & " " & Str(n) & _
            "<-->" & p
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate)
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "DASH 4")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(p)
            ConvertErr = ConvertErr + 1
        End If

' Fmt4b2 is the main loop. Each SIG record starts a new signal and each PIN record emits a line
' under the current one. Every error path returns here, so one bad record does not stop the
' conversion; reading ends when GetRecode reports a nonzero code.
Fmt4b2:
        ct = Inputs.GetRecode(rcod)
        If rcod <> 0 Then
            Convert = False : Exit Function
        End If
        p = ct
        ct = Trim(ct)
        If ct = "" Then GoTo Fmt4b2
        n = n + 1
        ct = Tabsp(ct)
        If ct = "" Then GoTo Fmt4b2
        If Left(ct, 4) = "SIG," Then GoTo Fmt4b
        If Left(ct, 4) = "PIN," Then GoTo Fmt4c
        GoTo Fmt4b2

' PIN fields are use count, symbol number, reference, pin attribute and pin. The first two are
' skipped and the pin is everything after the fourth comma. "PIN,1-1,25,IC1,1,30" under A0-A19A0
' gives "A0-A19A0 IC1 30". A missing or empty reference goes to Fmt4c1, and a missing pin goes to
' Fmt4c2.
Fmt4c:
        ref = ""
        pin2 = ""
        ct = Right(ct, Len(ct) - 4) : ct = Trim(ct) '"PIN,"
        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4c1
        If Len(ct) = i Then GoTo Fmt4c1
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4c1
        If Len(ct) = i Then GoTo Fmt4c1
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4c1
        If i > 1 Then ref = Trim(Microsoft.VisualBasic.Left(ct, i - 1))
        If ref = "" Then GoTo Fmt4c1
        If Len(ct) = i Then GoTo Fmt4c2
        ct = Right(ct, Len(ct) - i)

        i = InStr(ct, ",") : If i < 1 Then GoTo Fmt4c2
        If Len(ct) = i Then GoTo Fmt4c2
        ct = Right(ct, Len(ct) - i)

        pin2 = Trim(ct)
        If pin2 = "" Then GoTo Fmt4c2

        ' The line is written and counted before the space checks, so a reference or pin with an
        ' inner space is both output and logged.
        p = rb2 & " " & ref & " " & pin2
        ConvertOut.WriteLine(p)
        ConvertData = ConvertData + 1
        System.Windows.Forms.Application.DoEvents()

        If InStr(ref, " ") > 0 Then
            ct = UpgradeUtility.ResourcesGetString(8475) & " " & Str(n) & _
            "<-->" & p & vbCr & " REF= " & ref
            GoTo Fmt5_err
        End If

        If InStr(pin2, " ") > 0 Then
            ct = UpgradeUtility.ResourcesGetString(8476) & " " & Str(n) & _
            "<-->" & p & vbCr & " REF = " & ref & " PIN = (" & pin2 & ")"
            GoTo Fmt5_err
        End If

        GoTo Fmt4b2

' Fmt4_3 handles SIG records that run out of fields.
Fmt4_3:
        ct = UpgradeUtility.ResourcesGetString(11117) & " " & Str(n)
        GoTo Fmt5_err1

Fmt4c1: ct = UpgradeUtility.ResourcesGetString(6297) & "Line No,=" & Str(n) & "<-->" & p
        GoTo Fmt5_err

Fmt4c2: ct = UpgradeUtility.ResourcesGetString(5447) & "Line No,=" & Str(n) & "<-->" & p
        GoTo Fmt5_err

' Fmt5_err1 appends the raw record to the message. Fmt5_err writes the log header with INFNAME and
' SetDate only on the first error, then writes the message.
Fmt5_err1:

        ct = ct & "<-->" & p

Fmt5_err:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate)
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "DASH 4")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(ct)
        ConvertErr = ConvertErr + 1
        GoTo Fmt4b2

fmt4_err:
        Windows.Forms.Cursor.Current = Cursors.Default
        ct = "Net input of DASH 4 format: " & ErrorToString()
        MsgBox(ct, , UpgradeUtility.ResourcesGetString(1562))

        Convert = False
    End Function

    ''' <summary>
    ''' Sets the display name from a resource string and the index to DASH4.
    ''' </summary>
    Public Overrides Sub Initialize()
        Me.FormatName = UpgradeUtility.ResourcesGetString(2032)

        Me.FormatIndex = FormatList.DASH4
    End Sub

    ''' <summary>
    ''' Writes a SIG line only when the trimmed Sig differs from the previous entry's Sig, so the
    ''' data should be grouped by signal. A signal that appears in separate runs gets a SIG line for
    ''' each run.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo PutData4_Err

        Dim i As Integer, Sign, bc, pin2 As String
        ' Because bc starts empty, a first entry with an empty signal gets no SIG line.
        Dim ct As String = "" : bc = ""

        ConvertOut.WriteLine("NETLIST,4")
        ' i is an Integer, so the loop covers every entry in data.
        For i = 0 To data.Count - 1
            Sign = Trim(data(i).Sig)
            pin2 = Trim(data(i).Ref)
            ct = Trim(data(i).Tan)

            If Sign <> bc Then
                bc = Sign
                ConvertOut.WriteLine("SIG,,,," & Sign & ",,1-1")
            End If
            ' The use count, symbol number and attribute are fixed, and the reference and pin sit
            ' where Convert reads them. Sig "A0", Ref "IC1", Tan "30" gives "SIG,,,,A0,,1-1",
            ' "PIN,1-1,1,IC1,23,30" and "D,23,1", which Convert reads back as "A0 IC1 30".
            ct = "    PIN,1-1,1," + pin2 + ",23," + ct
            ConvertOut.WriteLine(ct)
            ct = "        D,23,1"
            ConvertOut.WriteLine(ct)
        Next

        Exit Function

PutData4_Err:
        MsgBox(ErrorToString(), , "DASH4 エラ－")
        PutDatas = False

    End Function

    ''' <summary>
    ''' Builds the help lines for this format: the SIG and PIN record syntax, notes that fields in
    ''' angle brackets may be omitted and that bus plus name form the signal name, then an example
    ''' netlist.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim txts As New List(Of String)
        txts.Add(Title())
        txts.Add("")
        txts.Add("")
        txts.Add(Space(10) & "NETLIST,4")
        txts.Add(Space(10) & "SIG,<bus>,<busattr>,<図面使用回数>,信号名," & _
        "<信号フィルド属性番号>,")
        txts.Add(Space(10) & "<図面使用回数>")
        txts.Add(Space(10) & "PIN,<図面使用回数>,<シンボル参照番号>,参照名,<ピンフィ－ルドの属性番号>,")
        txts.Add(Space(10) & " ピン番号")
        txts.Add(Space(10) & "※ <....> は省略可能を示します。")
        txts.Add(" ")
        txts.Add(Space(10) & "カンマの前後の空白は有ってもかまいません。")
        txts.Add(Space(10) & "信号名はbusと信号名を合せた名前を信号名とします。")
        txts.Add(Space(10) & "busと信号名が無い場合はエラ－とし信号名をExxxxxxnとします。")
        txts.Add(" ")
        txts.Add(Space(10) & "NETLIST,4")
        txts.Add(Space(10) & "    DATE,Thu Feb 15 14:17:56 1990")
        txts.Add(Space(10) & "DCM,PG8CPU1.dcm,1")
        txts.Add(Space(10) & "    DATE,Fri Jan 26 09:19:04 1990")
        txts.Add(Space(10) & "    SET,1")
        txts.Add(Space(10) & "    FILE,1,\DASH4\DWG\PG8CPU1.DWG")
        txts.Add(Space(10) & "        DATE,Thu Jan 25 15:59:16 1990")
        txts.Add(Space(10) & "DWG,PG8CPU1.DWG,1-1,1")
        txts.Add(Space(10) & "SYM,1-1,2,IC16")
        txts.Add(Space(10) & "    D,100,7")
        txts.Add(Space(10) & "    D,21,10")
        txts.Add(Space(10) & "    D,23,11")
        txts.Add(Space(10) & "    D,101,14")
        txts.Add(Space(10) & "SIG,A0-A19,5,1-1,A0,5,1-1")
        txts.Add(Space(10) & "    PIN,1-1,25,IC1,1,30")
        txts.Add(Space(10) & "    D,1,30")
        txts.Add(Space(10) & "    US_SUB,1-1")
        txts.Add(Space(10) & "    SIG_SUB,1-1")
        txts.Add(Space(10) & "    PIN,1-1,32,IC13,23,2")
        txts.Add(Space(10) & "    D,23,2")
        txts.Add(Space(10) & "    BS_SUB,1-1")
        txts.Add(Space(10) & "    SIG_SUB,1-1")
        txts.Add(Space(10) & "    PIN,1-1,73,RA3,1,2")
        txts.Add(Space(10) & "    D,1,2")
        txts.Add(Space(10) & "    BUS_SUB,1-1")
        txts.Add(Space(10) & "    SIG_SUB,1-1")
        txts.Add(Space(10) & "SIG,,,,***037021001,147,1-1")
        txts.Add(Space(10) & "    PIN,1-1,1,IC6,21,8")
        txts.Add(Space(10) & "    D,21,8")
        txts.Add(Space(10) & "    PIN,1-1,20,IC2,1,5")
        txts.Add(Space(10) & "    D,1,5")
        txts.Add(Space(10) & "SIG,,,,***052132001,147,1-1")
        txts.Add(Space(10) & "    PIN,1-1,28,IC16,23,3")
        txts.Add(Space(10) & "    D,23,3")
        txts.Add(Space(10) & "    PIN,1-1,25,IC1,1,16")
        txts.Add(Space(10) & "    D,1,16")

        Return txts
    End Function
End Class
