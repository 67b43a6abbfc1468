' Keeps one converter object per netlist format in an array indexed 0 to FormatCount, and sends
' each conversion request to the entry picked by index. Format_Initialize is the only place the
' array is filled, so it must run before SetParamerter, GetFormatName, NetFileOut, ConvertFile or
' SampleOut, which all index into it directly. FormatCheck reads the input file line by line and
' returns the FormatList value whose marker text or line shape it recognises first, or 99 after an
' error box; GetFormatName answers 99 with a fixed resource string. ConvertCheck validates a file
' of three-field lines and rewrites the accepted lines beside the input. GetNetData turns lines of
' space-separated fields into TNETPARA records.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module ConvertPortal
    ''' <summary>
    ''' This is the highest slot index, not the slot count: ReDim Formats(FormatCount) gives indices
    ''' 0 to 60, which is 61 entries, and the last one is filled separately.
    ''' </summary>
    Public Const FormatCount As Integer = 60
    ''' <summary>
    ''' Filled only by Format_Initialize. Until then it is Nothing, so any Index-based call made
    ''' earlier would fail.
    ''' </summary>
    Private Formats() As _Format

    Public Sub Format_Initialize()
        ' ReDim drops any earlier array, so calling this again replaces every converter with a
        ' fresh object.
        ReDim Formats(FormatCount)

        Formats(0) = New Computer_Vision
        Formats(1) = New Algorex
        Formats(2) = New Cadne
        ' The same Calay class fills two slots: this one is built with argument 0 and slot 39 with
        ' argument 1.
        Formats(3) = New Calay(0)
        Formats(4) = New Multi
        Formats(5) = New Inter
        Formats(6) = New Visura
        Formats(7) = New Vectron
        Formats(8) = New Steller
        Formats(9) = New Allegro
        Formats(10) = New Future
        Formats(11) = New Dash4
        Formats(12) = New Ecad

        Formats(13) = New Ecad2
        Formats(14) = New CR2000
        Formats(15) = New HP_EDS
        Formats(16) = New Valid
        Formats(17) = New Workv
        Formats(18) = New Menter
        Formats(19) = New Cr3000
        Formats(20) = New CadvanceA
        Formats(21) = New DK
        Formats(22) = New MM2
        Formats(23) = New Konsept
        Formats(24) = New Pads
        Formats(25) = New Mypcb
        Formats(26) = New CR5000
        Formats(27) = New Unnon1
        Formats(28) = New Protel
        Formats(29) = New CadvanceV
        Formats(30) = New Pads2000
        Formats(31) = New EDIF200

        Formats(32) = New Wire_List
        Formats(33) = New CSI
        Formats(34) = New CSIEDA
        Formats(35) = New PadsPLogic
        Formats(36) = New CSIEDA5
        Formats(37) = New Protel2
        Formats(38) = New STELLER2
        Formats(39) = New Calay(1)
        Formats(40) = New PCAD
        Formats(41) = New ORCADPCB2
        Formats(42) = New Unnon2
        Formats(43) = New unnon3
        Formats(44) = New Eagle

        Formats(45) = New Unnon4
        Formats(46) = New DSN_SPARTK
        Formats(47) = New D2CAD
        Formats(48) = New Unnon5
        Formats(49) = New Unnon6
        Formats(50) = New Dsn_Spark2

        Formats(51) = New PADSLOGIC

        Formats(52) = New Unnon7
        Formats(53) = New PCAD_ASC
        Formats(54) = New Tango
        Formats(55) = New Unnon8
        Formats(56) = New Unnon9
        Formats(57) = New KiCad2
        Formats(58) = New Unknow10
        Formats(59) = New Unknow11

        ' The top slot is addressed through FormatCount, so it follows the constant. Slots between
        ' 59 and a raised FormatCount would stay Nothing unless new assignments were added.
        Formats(FormatCount) = New StellarCad

    End Sub


    ''' <summary>
    ''' Copies the selected converter's ConvertData and ConvertErr into the caller's variables
    ''' through ByRef. Index must lie between 0 and FormatCount.
    ''' </summary>
    Public Sub SetParamerter(ByVal Index As Integer, ByRef dc As Integer, ByRef ec As Integer)
        dc = Formats(Index).ConvertData
        ec = Formats(Index).ConvertErr
    End Sub

    Public Function GetFormatName(ByVal Index As Integer) As String
        ' 99 is the value FormatCheck returns when recognition fails. It is answered from
        ' resources instead of indexing the array, which has no slot 99.
        If Index = 99 Then
            Return Common.UpgradeUtility.ResourcesGetString(5686)
        End If
        Return Formats(Index).Name()
    End Function


    Public Function NetFileOut(ByVal Index As Integer,
                               ByVal FileName As String,
                               ByVal pin As List(Of Common.PINLIST)) As Boolean
        ' The output is attached to the converter's ConvertOut before PutDatas runs, and it is
        ' disposed straight after so the file is closed before the result is returned.
        Formats(Index).ConvertOut = New Common.FileUtility.ReportOut(FileName, False)
        Dim ret As Boolean = Formats(Index).PutDatas(pin)
        Formats(Index).ConvertOut.Dispose()
        Return ret
    End Function

    Public Function ConvertFile(ByVal Index As Integer, ByVal OFile As String) As Boolean
        ' INFNAME is held outside this module. Order matters here: the converter receives the name
        ' and sets its input type, then the input is opened, then both outputs are attached, and
        ' only then does Convert run.
        Formats(Index).INFNAME = INFNAME
        Formats(Index).SetInputType(INFNAME)
        OpenInput(INFNAME)
        Formats(Index).ConvertOut = New Common.FileUtility.ReportOut(OFile, False)
        ' Conversion errors go to Error.txt in the temp directory, which is the same path
        ' ConvertCheck writes to.
        Formats(Index).ConvertEOut = New Common.FileUtility.ReportOut(Common.PathUtility.TEMP_DIR & "Error.txt", False)

        Dim ret As Boolean = Formats(Index).Convert()
        Formats(Index).ConvertOut.Dispose()
        Formats(Index).ConvertEOut.Dispose()

        Return ret
    End Function

    Public Sub SampleOut(ByVal Index As Integer, ByVal FileName As String)
        Formats(Index).ConvertOut = New Common.FileUtility.ReportOut(FileName, False)
        ' Writes the converter's Sample collection, as an array, to FileName.
        Formats(Index).ConvertOut.WriteArray(Formats(Index).Sample().ToArray)
        Formats(Index).ConvertOut.Dispose()
    End Sub

    ''' <summary>
    ''' Guesses the netlist format by testing each line from the top against markers in a fixed
    ''' order. It returns the first matching FormatList value as an Integer, or 99 after showing an
    ''' error box.
    ''' </summary>
    Public Function FormatCheck(ByVal FileName As String) As Integer
        Dim c As String
        Dim chk As Integer
        Dim close As Integer
        Dim num As Integer
        Dim ct As Integer
        Dim cls As Integer
        Dim cma As Integer
        Dim recode As Integer
        Dim form As FormatList
        ' InputType is set to 1 before OpenInput, as in ConvertCheck; GetNetData uses 0.
        InputType = 1
        OpenInput(FileName)
Line1:
        While True
            c = GetRecode(recode)
            ' A nonzero recode from GetRecode, or more than 2000 counted lines, ends recognition.
            ' close counts only non-empty lines, so blank lines never move it toward the limit.
            If (recode Or (close > 2000)) Then
                MsgBox("自動認識は出来ませんでした。", , "エラー")
                Return 99
            End If
            If c = "" Then Continue While
            close = close + 1
            ' Lines longer than 128 characters are counted but never tested.
            If Len(c) > 128 Then Continue While
            c = Tabsp(c)
            If c = "" Then Continue While
            If Left(c, 2) = "/*" AndAlso Not (Len(c) >= 4 AndAlso Right(c, 2) = "*/") Then
                ct = 0
                While ct = 0
                    c = GetRecode(recode)
                    If (recode Or (close > 2000)) Then
                        MsgBox("自動認識は出来ませんでした。", , "エラー")
                        Return 99
                    End If
                    If c = "" Then Continue While
                    close = close + 1
                    If Len(c) > 128 Then Continue While
                    c = Tabsp(c)
                    If c = "" Then Continue While
                    If Right(c, 2) = "*/" Then GoTo Line1
                End While
            End If

            If c.StartsWith("CADNES") Or c.StartsWith("CONCISE NET LIST") Then
                form = FormatList.Multi
                GoTo Line9
            End If

            If c.StartsWith("Wire List") Or c.StartsWith("Revised:") Then
                form = FormatList.Wire_List
                GoTo Line9
            End If
            If c.StartsWith("*PAD2000-MILS") Or c.StartsWith("!PADS-POWERPCB") Or c.StartsWith("*PART*") Then
                form = FormatList.Pads2000
                GoTo Line9
            End If
            If c.StartsWith("S-NETLIST") Then
                form = FormatList.Ecad2
                GoTo Line9
            End If
            ' This test must stay before the '*PADS' test, because a '*PADS-LOGIC' line also
            ' starts with '*PADS'.
            If c.StartsWith("*PADS-LOGIC") Then
                form = FormatList.PadsLogic
                GoTo Line9
            End If
            If c.StartsWith("*Sig") Or c.StartsWith("*SIG") Or c.StartsWith("*PADS") Then
                form = FormatList.Pads
                GoTo Line9
            End If
            ' This test must stay before the plain '* CSIEDA' test, which would also match these
            ' lines.
            If c.StartsWith("* CSIEDA5 Netlist5") Or c.StartsWith("* CSIEDA6 Netlist5") Then
                form = FormatList.CSIEDA5
                GoTo Line9
            End If
            If c.StartsWith("* CSIEDA") Then
                form = FormatList.CSIEDA
                GoTo Line9
            End If
            If c.StartsWith("* CSI Netlist") Then
                form = FormatList.CSI
                GoTo Line9
            End If
            If c.StartsWith("(export") Then
                form = FormatList.Unnon8
                GoTo Line9
            End If
            If c.StartsWith("# EESchema Netlist") Then
                form = FormatList.KiCad2
                GoTo Line9
            End If
            If c.StartsWith("STELLA CAD STATION") Then
                form = FormatList.STELLER_CAD
                GoTo Line9
            End If

            If c.StartsWith("*") Or c.StartsWith("#") Or c.StartsWith("/*") Then
                ' IndexOf plus 1 gives a 1-based position, with 0 meaning not found. Every ct,
                ' num, chk and cls below uses this convention.
                Dim ptr1 As Integer = c.IndexOf("D2 CAD Net") + 1
                Dim ptr2 As Integer = c.IndexOf("D2CAD Net") + 1
                If ptr1 > 0 Or ptr2 > 0 Then
                    ' After a 'D2 CAD Net' or 'D2CAD Net' header, up to six more reads look for
                    ' $CCF or $NET_LIST. Empty reads still use up one of the six, and if neither
                    ' marker appears the result is FormatList.D2CAD.
                    For i As Integer = 1 To 6
                        c = GetRecode(recode)
                        If (recode Or (close > 2000)) Then
                            MsgBox("自動認識は出来ませんでした。", , "エラー")
                            Return 99
                        End If
                        If c = "" Then Continue For
                        close = close + 1
                        c = Tabsp(c)
                        If c.Contains("$CCF") Then
                            form = FormatList.CR3000
                            GoTo Line9
                        ElseIf c.Contains("$NET_LIST") Then
                            form = FormatList.CadvanceV
                            GoTo Line9
                        End If
                    Next
                    form = FormatList.D2CAD
                    GoTo Line9
                ElseIf c.StartsWith("*PCBoards Netlist") Then
                    form = FormatList.Unnon5
                    GoTo Line9
                ElseIf c.StartsWith("* File created") Then
                    form = FormatList.DesignSpark2
                    GoTo Line9
                End If
                Continue While
            End If

            ' From here, Contains matches a marker anywhere in the line. A line holding both
            ' '$CCF' and 'NET LIST' is classed by whichever test comes first.
            If c.Contains("$CCF") Then
                form = FormatList.CR3000
                GoTo Line9
            ElseIf c.Contains("NET LIST") Or c.Contains("PARTS LIST") Then
                form = FormatList.Cadneticks
                GoTo Line9
            ElseIf c.Contains("%NET") Or c.Contains("%PART") Then
                form = FormatList.Inter
                GoTo Line9
            ElseIf c.Contains("%net") Or c.Contains("%part") Then
                form = FormatList.Inter
                GoTo Line9
            ElseIf c.Contains(".ADD_TER") Or c.Contains(".HEA") Then
                form = FormatList.Visura
                GoTo Line9
            ElseIf c.EndsWith("/M") Then
                form = FormatList.STELLER
                GoTo Line9
            ElseIf String.Compare(c, "$ROUTE") = 0 Then
                form = FormatList.CadvanceA
                GoTo Line9
            ElseIf String.Compare(c, ".PCB") = 0 Or String.Compare(c, ".CON") = 0 Then
                form = FormatList.Unnon1
                GoTo Line9
            ElseIf c.StartsWith("PROTEL NETLIST") Then
                form = FormatList.Protel
                GoTo Line9
            ElseIf String.Compare(c, "[") = 0 Or String.Compare(c, "(") = 0 Then
                close = 0
Line2:
                c = GetRecode(recode)
                If (recode Or (close > 8000)) Then
                    MsgBox("自動認識は出来ませんでした。", , "エラー")
                    Return 99
                End If
                If c = "" Then GoTo Line2
                close = close + 1
                c = Tabsp(c)
                If Not c.StartsWith("(") Then GoTo Line2
Line21:
                c = GetRecode(recode)
                If recode Then
                    MsgBox("自動認識は出来ませんでした。", , "エラー")
                    Return 99
                End If
                If c = "" Then GoTo Line21
' From here only recode stops the scan, and these reads neither count toward close nor pass
' through Tabsp. A '-' at position 2 or later is checked first, then ','. So 'R1-2' gives
' FormatList.Protel and 'R1,2' gives FormatList.Tango, and a line with neither is read past.
Line22:
                c = GetRecode(recode)
                If recode Then
                    MsgBox("自動認識は出来ませんでした。", , "エラー")
                    Return 99
                End If
                If c = "" Then GoTo Line22
                If InStr(c, "-") > 1 Then 'ProtelNet
                    form = FormatList.Protel
                    GoTo Line9
                End If
                If InStr(c, ",") > 1 Then 'taNGOネットリスト
                    form = FormatList.Tango
                    GoTo Line9
                End If
                GoTo Line22
            ElseIf String.Compare(c, "$PACKAGES") = 0 Or String.Compare(c, "$NETS") = 0 Then
                Exit While
            ElseIf c.Contains("$NET_LIST") Then
                form = FormatList.CadvanceV
                GoTo Line9
            ElseIf c.Contains("NETLIST,2") Or c.Contains("PINLIST,2") Then
                form = FormatList.Future
                GoTo Line9
            ElseIf c.Contains("OrCAD/PCB II Netlist Format") Then
                form = FormatList.ORCADPCB2
                GoTo Line9
            ElseIf c.Contains("OrCAD PCB II Netlist Format") Then
                form = FormatList.ORCADPCB2
                GoTo Line9
            ElseIf c.Contains("{ EESchema Netlist") Then
                form = FormatList.ORCADPCB2
                GoTo Line9
            ElseIf c.Contains("NETLIST,4") Then
                form = FormatList.Dash4
                GoTo Line9
            ElseIf c.Contains("{$V") Or c.Contains("*{POST") Then
                form = FormatList.Ecad
                GoTo Line9
            ElseIf String.Compare(c.Trim, "NET") = 0 Or String.Compare(c.Trim, "DEF") = 0 Then
                form = FormatList.CR2000
                GoTo Line9
            ElseIf String.Compare(c, "Net list:") = 0 Then
                form = FormatList.HP_EDS
                GoTo Line9
            ElseIf String.Compare(c, "FILE_TYPE=NETLIST;") = 0 Then
                form = FormatList.Valid
                GoTo Line9
            ElseIf c.StartsWith("NET '") Then
                form = FormatList.Menter
                GoTo Line9
            ElseIf c.StartsWith(";Design:") Then
                form = FormatList.Unnon7
                GoTo Line9
            ElseIf c.StartsWith("Net """) Or c.StartsWith("NET """) Then
                form = FormatList.DesignSpark
                GoTo Line9
            End If

            ' A '[' before the first '-' selects DK; for 'U1[3]-N', ct is 3 and num is 6.
            ct = c.IndexOf("[") + 1
            num = c.IndexOf("-") + 1

            If (ct > 0 And num > 0 And ct < num) Then
                form = FormatList.DK
                GoTo Line9
            ElseIf String.Compare(c, "$NET") = 0 Then
                form = FormatList.MM2
                GoTo Line9
            ElseIf String.Compare(c, "$$NET") = 0 Then
                form = FormatList.Konsept
                GoTo Line9
            ElseIf String.Compare(c, "HDR*") = 0 Then
                form = FormatList.Mypcb
                GoTo Line9
            ElseIf Left(c, 11) = "HDR*NETLIST" Then
                form = FormatList.Mypcb
                GoTo Line9
            ElseIf c.StartsWith("(edif ") Then
                form = FormatList.Edif200
                GoTo Line9
            ElseIf String.Compare(c, "(edif usbnise1") = 0 Then
                form = FormatList.Edif200
                GoTo Line9
            ElseIf String.Compare(c, "Netlist") = 0 Then
                form = FormatList.EAGLE
                GoTo Line9
            ElseIf c.StartsWith("BOARD =") And c.EndsWith(";") Then
                form = FormatList.Protel2
                GoTo Line9
            ElseIf c.StartsWith("ACCEL_ASCII") Or c.StartsWith("(netlist") Then
                form = FormatList.PCAD
                GoTo Line9
            ElseIf c.StartsWith("{COMPONENT") Or c.StartsWith("{Component") Then
                form = FormatList.PCAD_ASC
                GoTo Line9
            ElseIf c.StartsWith("ネットリスト") Then
                form = FormatList.Unnon6
                GoTo Line9
            ElseIf c.StartsWith("(description") Then
                form = FormatList.Unnon9
                GoTo Line9
            End If

            ' The first double quote must lie within the first 99 characters and before the first
            ' colon.
            ct = c.IndexOf(ControlChars.Quote) + 1
            num = c.IndexOf(":") + 1
            If (ct > 0 And ct < 100 And num > 0 And ct < 100 And ct < num) Then
                ' The second quote is searched for after the first, and its position within sc is
                ' compared with the colon's position in c. For '"A":1', ct is 1 and num is 4; sc
                ' is 'A":1', the second quote gives ct 2, and 2 < 4 selects CR5000.
                Dim sc As String = c.Substring(ct)
                ct = sc.IndexOf(ControlChars.Quote) + 1
                If (ct > 0 And num > 0 And ct < num) Then
                    form = FormatList.CR5000
                    GoTo Line9
                End If
            End If
            If String.Compare(c, "FILE_TYPE = EXPANDEDNETLIST;") = 0 Then
                form = FormatList.Unnon4
                GoTo Line9
            End If
            ' A line of at least six characters, with four leading digits, a space fifth and a '-'
            ' somewhere, gives FormatList.ComputerVision, as with '0012 U1-3'. Failing the digit
            ' or dash test jumps to Line3, which also skips the two tests below.
            If c.Length > 5 AndAlso c.Chars(4) = " "c Then
                For i As Integer = 0 To 3
                    If c.Chars(i) < "0" Or c.Chars(i) > "9" Then GoTo Line3
                Next
                ct = c.IndexOf("-") + 1
                If ct < 1 Then GoTo Line3
                form = FormatList.ComputerVision
                GoTo Line9
            End If
            ' This test needs ': ' after the first character, and the first '-' must lie beyond
            ' position 32 and after the ': '.
            If c.Length > 32 Then
                ct = c.IndexOf(": ") + 1
                num = c.IndexOf("-") + 1
                If ct > 1 And num > 32 AndAlso ct < num Then
                    form = FormatList.Unnon10
                    GoTo Line9
                End If
            End If
            If c.StartsWith("SIG NET report") Then    'Idea
                form = FormatList.Unnon11
                GoTo Line9
            End If
Line3:
            ' This inner loop runs the line-shape heuristics. Continue While inside it re-runs
            ' them on a new line, Exit While returns to the outer loop for the next line, and GoTo
            ' Line1 restarts the outer loop directly.
            While True
                If c.IndexOf("(") + 1 >= 1 Then
                    ct = c.IndexOf(" ") + 1
                    chk = c.IndexOf("(") + 1
                    cls = c.IndexOf(")") + 1

                    ' A '(' after the first character, a ')' at position 5 or later and a '-'
                    ' after the ')' give Algorex; for 'U1(AB)-3', chk is 3, cls is 6 and the dash
                    ' is at 7.
                    If chk > 1 And cls > 4 Then
                        If c.LastIndexOf("-") + 1 > cls Then
                            form = FormatList.Algorex
                            GoTo Line9
                        ElseIf c.IndexOf("-") + 1 > cls Then
                            form = FormatList.Algorex
                            GoTo Line9
                        End If
                    End If
                    ' If a space is present and the '(' comes no later than the ')', the line must
                    ' end in ';' or ',' to count as Calay; otherwise the tests from Line4 onward
                    ' still run. A missing ')' makes cls 0, so this test fails.
                    If ct >= 1 AndAlso chk <= cls Then
                        If Not c.EndsWith(";") And Not c.EndsWith(",") Then GoTo Line4
                        form = FormatList.Calay
                        GoTo Line9
                    End If
                End If
Line4:
                ' Workv needs ';', then '.' or '^', then ',', each at or after the one before. For
                ' 'A;B.C,D' the positions are 2, 4 and 6.
                ct = c.IndexOf(";") + 1

                chk = c.IndexOf(".") + 1
                num = c.IndexOf(",") + 1
                If ct >= 1 Then
                    If chk >= ct And num >= chk Then
                        form = FormatList.Workv
                        GoTo Line9
                    End If

                    chk = c.IndexOf("^") + 1
                    If chk >= ct And num >= chk Then
                        form = FormatList.Workv
                        GoTo Line9
                    End If
                End If

                ' The same ordering rule with ':', '-' and ',' selects Ecad2; for 'N1:U1-3,' the
                ' positions are 3, 6 and 8.
                ct = c.IndexOf(":") + 1
                chk = c.IndexOf("-") + 1
                num = c.IndexOf(",") + 1
                If ct >= 1 AndAlso chk >= ct AndAlso num >= chk Then
                    form = FormatList.Ecad2
                    GoTo Line9
                End If

                If c.StartsWith(",,,,,,,,,,,") Then
                    form = FormatList.Unnon2
                    GoTo Line9
                End If

                ' c2 stays as the whole line unless the block below cuts it down to the text after
                ' the first space. The continuation test further down examines c2.
                Dim c2 As String = c

                ' A line with none of ( ) , : ; . is split at spaces. A quote-space-quote sequence
                ' after the first field gives DesignSpark. If no space remains after the second
                ' field, the result is Multi; otherwise it is Vectron.
                If c.IndexOf("(") + 1 <= 0 AndAlso
                   c.IndexOf(")") + 1 <= 0 AndAlso
                   c.IndexOf(",") + 1 <= 0 AndAlso
                   c.IndexOf(":") + 1 <= 0 AndAlso
                   c.IndexOf(";") + 1 <= 0 AndAlso
                   c.IndexOf(".") + 1 <= 0 Then

                    ct = c.IndexOf(" ") + 1
                    If ct >= 1 Then
                        c2 = c.Substring(ct)
                        c2 = Tabsp(c2)
                        ct = c2.IndexOf(ControlChars.Quote & " " & ControlChars.Quote)
                        If ct > 1 Then
                            form = FormatList.DesignSpark
                            GoTo Line9
                        End If
                        ct = c2.IndexOf(" ") + 1
                        If ct >= 1 Then
                            c2 = c2.Substring(ct)
                            c2 = Tabsp(c2)
                            ct = c2.IndexOf(" ") + 1
                            If ct < 1 Then
                                form = FormatList.Multi
                                GoTo Line9
                            End If
                            form = FormatList.Vectron
                            GoTo Line9
                        End If
                    End If
                End If

                chk = c.IndexOf("|") + 1
                num = c.IndexOf(".") + 1
                cma = c.IndexOf(",") + 1

                ' The '|' must come first, then a '.' at position 5 or later, then a ',' at
                ' position 6 or later.
                If chk > 0 And num > 4 And cma > 5 AndAlso chk < num And num < cma Then 'GANANET
                    form = FormatList.Unnon6
                    GoTo Line9
                End If

                ' A line with no ';', ':' or '.' whose examined text has no space (for a two-field
                ' line, the second field) causes the next non-empty line to be read and tested as
                ' a continuation.
                If c2.IndexOf(" ") + 1 < 1 And c2.IndexOf(";") + 1 < 1 And
                   c2.IndexOf(":") + 1 < 1 And c.IndexOf(".") + 1 < 1 Then
Line5:
                    c = GetRecode(recode)
                    If (recode Or (close > 2000)) Then
                        MsgBox("自動認識は出来ませんでした。", , "エラー")
                        Return 99
                    End If
                    ' Empty reads loop back without counting toward close.
                    If c = "" Then GoTo Line5

                    close = close + 1
                    c = Tabsp(c)
                    ' Such a line is not tested here; Continue While sends it back through the
                    ' whole inner heuristic chain.
                    If c.StartsWith("$") Then 'ECAD$
                        Continue While
                    End If

                    If c.IndexOf("(") + 1 >= 1 Then
                        chk = c.IndexOf("(") + 1
                        cls = c.IndexOf(")") + 1

                        If cls >= 1 Then
                            num = c.IndexOf("-") + 1
                            If num >= 1 Then
                                If chk <= cls Then
                                    ' Only the text after the ')' is searched for '-', so a dash
                                    ' before or inside the brackets does not count.
                                    c = c.Substring(cls)
                                    num = c.IndexOf("-") + 1
                                    If num >= 1 Then
                                        form = FormatList.Algorex
                                        GoTo Line9
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Two leading fields are cut off at spaces, and the remainder must contain no
                    ' space to give FormatList.STELLER. Any other shape discards this line, and
                    ' GoTo Line1 reads a fresh one without retesting it.
                    ct = c.IndexOf(" ") + 1
                    If ct < 1 Then GoTo Line1
                    c = c.Substring(ct)

                    ct = c.IndexOf(" ") + 1
                    If ct < 1 Then GoTo Line1
                    c = c.Substring(ct)

                    If c.IndexOf(" ") + 1 > 0 Then GoTo Line1
                    form = FormatList.STELLER
                    GoTo Line9
                End If
                Exit While
            End While
        End While

        ' This code is reached only when a line equals '$PACKAGES' or '$NETS'. A '$PACKAGES' seen
        ' before '$NETS' fixes Allegro; otherwise the first data line after '$NETS' decides.
        While True
            If String.Compare(c, "$PACKAGES") = 0 Then
                form = FormatList.Allegro
                GoTo Line9
            End If
            If String.Compare(c, "$NETS") = 0 Then Exit While
            c = GetRecode(recode)
            If (recode Or (close > 2000)) Then
                MsgBox("自動認識は出来ませんでした。", , "エラー")
                Return 99
            End If
            ' Here Tabsp runs before the empty test, unlike in the main loop.
            c = Tabsp(c)
            If c = "" Then Continue While
            close = close + 1
            If String.Compare(c, "$NETS") = 0 Then Exit While
        End While

Line6:
        c = GetRecode(recode)
        ' close > 2000 becomes -1 when true, so the Or is 0 only when recode is 0 and the limit is
        ' not reached. Any other result falls into Line7's failure box.
        If (recode Or (close > 2000)) = 0 Then GoTo Line8
Line7:
        MsgBox("自動認識は出来ませんでした。", , "エラー")
        Return 99
Line8:
        c = Tabsp(c)
        If c = "" Then GoTo Line6
        close = close + 1
        ' A line with ';' is Workv if a '^' appears after the first character. Otherwise it needs
        ' a '.', and it is Allegro if a second '.' follows; for 'GND;U1.1 U2.3' the text after the
        ' first '.' is '1 U2.3', which holds a '.', so Allegro is chosen.
        num = c.IndexOf(";") + 1
        If num > 0 Then
            ct = c.IndexOf("^") + 1
            If ct > 1 Then
                form = FormatList.Workv
            Else
                ct = c.IndexOf(".") + 1
                If ct < 1 Then GoTo Line7
                ct = c.Substring(ct).IndexOf(".") + 1
                If ct > 0 Then
                    form = FormatList.Allegro
                Else
                    form = FormatList.Workv
                End If
            End If
        Else
            ' Without ';', the line needs a ':' with a '-' after it, as in 'N1:U1-3', to give
            ' CadvanceA. Anything else fails.
            num = c.IndexOf(":") + 1
            If num < 1 Then GoTo Line7
            ct = c.IndexOf("-") + 1
            If ct < 1 Or ct < num Then GoTo Line7
            form = FormatList.CadvanceA
        End If
Line9:
        ' form holds a FormatList value and is returned through the Integer result; every path to
        ' Line9 sets it first.
        Return form
    End Function

    ' 戻り値 0=OK -1=可能性なし 正数=続ける場合追加データを得る。
    ' ecntにはエラー数が返される。
    ' ecntはフォーマットによってはエラーチェックをしばりきれないので多目。
    ' 　目安としてのエラーを認識するための目安カウンタ
    ' エラーファイルは毎回作成されるためトータルのエラーチェックにはつかえない。
    Public Function ConvertCheck(ByVal FileName As String, ByRef Ecnt As Integer) As Integer
        ' These are the characters allowed in a reference name. NCHR, used for pins, is the same
        ' set without '.'.
        Dim CCHR As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-_+.#$"
        Dim NCHR As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-_+#$"

        Dim c, Ename As String
        Dim wrk As String = ""
        Dim sigw As String = ""
        Dim cnt, err As Integer
        Dim ptr As Integer
        Dim era, nam As String
        Dim old, er2 As String
        ' Holds up to 100 'old --> new' rename pairs for the SIGNAME_ERR.TXT report; later renames
        ' still happen but are not listed.
        Dim ERR_SIG(99) As String
        Dim ERR_FO As Common.FileUtility.ReportOut

        Dim Idb As New Common.FileUtility.ReportOut(FileName & "2", False)
        old = ""

        ERR_FO = New Common.FileUtility.ReportOut(Common.PathUtility.TEMP_DIR & "Error.txt", False)

        ' This is set only after both outputs are opened. From here any runtime error shows the
        ' current raw line in a box, and Resume Next continues with the following statement.
        On Error GoTo SUBEND
        Dim V_ERR As Integer = 0
        Dim sc As Integer = 0
        ' The maximum lengths come from NetDef.Sig_Len: slot 0 limits signal names, slot 1
        ' reference names and slot 2 pins.
        Dim err_len As Short = NetDef.Sig_Len(0)           ' SIGNAL NAME LENGTH
        Dim pin1_len As Short = NetDef.Sig_Len(1)        ' PIN1 LENGTH
        Dim pin2_len As Short = NetDef.Sig_Len(2)        ' PIN2 LENGTH
        InputType = 1
        OpenInput(FileName)
        ' cnte counts non-empty lines including the header, so error messages number lines as if
        ' blank lines were absent.
        Dim cnte As Integer = 1
        ' scnt numbers the S_ERROR_ replacement names from 1 upward.
        Dim scnt As Integer = 1
        Dim LVA As Integer = 1
        Dim kcnt As Integer = 1
        Dim ERR_CT As Integer = 0
        Dim GND_VCC As Integer = 0
        Dim LGND As Integer = 0
        Ecnt = 0

        c = GetRecode(err)
        If err Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), , Common.UpgradeUtility.ResourcesGetString(1562))
            Idb.Close()
            ERR_FO.Close()
            Return -1
        End If

        c = Trim(c)
        ' A first line without CADNES closes both outputs and returns -1 before any data line is
        ' read.
        If InStr(c, "CADNES") < 1 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4241), , Common.UpgradeUtility.ResourcesGetString(1562))
            Idb.Close()
            ERR_FO.Close()
            Return -1
        End If
        Idb.WriteLine("CADNES,CNVNET")
        old = ""

        While True
            c = GetRecode(err)

            If err Then
                ' Renames are reported only after the whole file has been read. A box is shown,
                ' and any recorded pairs are written with a dated header to SIGNAME_ERR.TXT in the
                ' temp directory, which is then passed to NetDef.Wpad.
                If V_ERR = 1 Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(9326), , Common.UpgradeUtility.ResourcesGetString(1562))
                    If sc > 0 Then
                        Ename = Common.PathUtility.TEMP_DIR & "SIGNAME_ERR.TXT"
                        Dim ERR_SP As Common.FileUtility.ReportOut = New Common.FileUtility.ReportOut(Ename, False)
                        ERR_SP.WriteLine(Common.UpgradeUtility.ResourcesGetString(1167) & "     " & SetDate())
                        ERR_SP.WriteLine("")
                        For j As Short = 0 To sc - 1
                            ERR_SP.WriteLine(ERR_SIG(j))
                        Next
                        ERR_SP.Dispose()
                        NetDef.Wpad(Ename)
                    End If
                End If

                Idb.Close()
                ERR_FO.Close()
                ' ConvertCheck is never assigned in this body, so this exit returns 0.
                Return ConvertCheck
            End If

            ' er2 keeps the untrimmed line for error messages and for the SUBEND box.
            er2 = c
            c = Trim(c)
            If c = "" Then Continue While
            cnte = cnte + 1
            era = ""
            nam = ""
            wrk = ""
            ' The trimmed line is split at spaces into era (signal), nam (reference) and wrk
            ' (pin); for 'VCC U1 14' these are 'VCC', 'U1' and '14'.
            ptr = InStr(c, " ")

            If ptr >= 2 Then
                era = Trim(Left(c, ptr - 1))
                If Len(c) <> ptr Then
                    c = Right(c, Len(c) - ptr)
                    c = Trim(c)
                    ptr = InStr(c, " ")

                    If ptr >= 2 Then
                        nam = Trim(Left(c, ptr - 1))
                        If Len(c) <> ptr Then
                            c = Right(c, Len(c) - ptr)
                            wrk = Trim(c)
                            ptr = InStr(wrk, " ")

                            ' A fourth field makes the line an error. It is logged and not written
                            ' to the output.
                            If ptr > 0 Then
                                wrk = Left(wrk, ptr - 1)
                                c = Common.UpgradeUtility.ResourcesGetString(6947) & Str(cnte)
                                c = c & ":" & er2
                                Ecnt = Ecnt + 1
                                GoTo SUBOK
                            End If

                            ' Signal checks run only when the signal differs from the previous
                            ' line's. Consecutive lines of one net reuse sigw, the possibly
                            ' renamed name, so a rename covers the whole run; a net that reappears
                            ' later is checked again and gets a new number.
                            If era = old Then
                                era = sigw
                            Else
                                old = era
                                ' Names within the length limit are scanned for characters below
                                ' code 32. One such character renames the signal to S_ERROR_ with
                                ' a three-digit number, such as S_ERROR_001, and skips the
                                ' remaining signal checks.
                                If Len(era) <= err_len Then
                                    For j As Short = 1 To Len(era)
                                        ptr = Asc(Mid(era, j, 1))
                                        If ptr < 32 Then
                                            era = "S_ERROR_" & Trim(Format(scnt, "000"))
                                            scnt = scnt + 1
                                            ERR_CT = ERR_CT + 1
                                            V_ERR = 1
                                            If sc < 100 Then
                                                ERR_SIG(sc) = old & " --> " & era
                                                sc = sc + 1
                                            End If
                                            GoTo ERACK
                                        End If
                                    Next

                                    ' A name starting with any non-blank entry of NetDef.CSYS.Vcc
                                    ' or NetDef.CSYS.Gnd (ten entries each) is kept as it is, even
                                    ' when Cadorg is 1.
                                    For j As Integer = 0 To 9
                                        Ename = Trim(NetDef.CSYS.Vcc(j))
                                        If Ename = "" Then Continue For
                                        If InStr(era, Ename) = 1 Then
                                            LVA = LVA + 1
                                            GND_VCC = GND_VCC + 1
                                            GoTo ERACK
                                        End If
                                    Next

                                    For j As Integer = 0 To 9
                                        Ename = Trim(NetDef.CSYS.Gnd(j))
                                        If Ename = "" Then Continue For
                                        If InStr(era, Ename) = 1 Then
                                            kcnt = kcnt + 1
                                            LGND = LGND + 1
                                            GoTo ERACK
                                        End If
                                    Next
                                End If

                                ' A name longer than the limit, or any other new name when Cadorg
                                ' is 1, is renamed with a four-digit number, such as S_ERROR_0002.
                                If NetDef.CSYS.Cadorg = 1 Or Len(era) > err_len Then
                                    Ename = "0000"
                                    era = "S_ERROR_" & Trim(VB6.Format(scnt, Ename))
                                    scnt = scnt + 1
                                    V_ERR = 1
                                    ERR_CT = ERR_CT + 1
                                    If sc < 100 Then
                                        ERR_SIG(sc) = old & " --> " & era
                                        sc = sc + 1
                                    End If
                                End If

                                ERR_CT = ERR_CT + 1
                            End If

ERACK:
                            sigw = era

                            ' The line is rejected if the reference is empty, longer than the slot
                            ' 1 limit, or has any character outside CCHR.
                            If nam = "" Or Len(nam) > pin1_len Then
                                c = Common.UpgradeUtility.ResourcesGetString(6902) & Str(cnte)
                                c = c & ":" & er2
                                Ecnt = Ecnt + 1
                                nam = "#####"
                                GoTo SUBOK
                            End If

                            For j As Integer = 1 To Len(nam)
                                Ename = Mid(nam, j, 1)
                                If InStr(CCHR, Ename) < 1 Then
                                    c = Common.UpgradeUtility.ResourcesGetString(7245) & Str(cnte)
                                    c = c & ":" & er2
                                    Ecnt = Ecnt + 1
                                    nam = "#####"
                                    GoTo SUBOK
                                End If
                            Next

                            ' The line is rejected if the pin has a character outside NCHR, is
                            ' empty or longer than the slot 2 limit, or is all digits and above
                            ' 9999. A pin with any non-digit skips the 9999 test through PINNO.
                            For j As Integer = 1 To Len(wrk)
                                Ename = Mid(wrk, j, 1)
                                If InStr(NCHR, Ename) < 1 Then
                                    c = Common.UpgradeUtility.ResourcesGetString(7246) & Str(cnte)
                                    c = c & ":" & er2
                                    Ecnt = Ecnt + 1
                                    nam = "#####"
                                    GoTo SUBOK
                                End If
                            Next

                            If wrk = "" Or Len(wrk) > pin2_len Then
                                c = Common.UpgradeUtility.ResourcesGetString(6948) & Str(cnte)
                                c = c & ":" & er2
                                Ecnt = Ecnt + 1
                                wrk = "##"
                                GoTo SUBOK
                            End If

                            For j As Integer = 1 To Len(wrk)
                                If Mid(wrk, j, 1) < "0" Or Mid(wrk, j, 1) > "9" Then
                                    GoTo PINNO
                                End If
                            Next

                            Ename = wrk
                            If Val(Ename) > 9999 Then
                                c = Common.UpgradeUtility.ResourcesGetString(6946) & Str(cnte)
                                c = c & ":" & er2
                                Ecnt = Ecnt + 1
                                wrk = "##"
                                GoTo SUBOK
                            End If
PINNO:
                            ' Accepted lines are written as signal, reference and pin joined by
                            ' single spaces, using the renamed signal if there is one; cnt counts
                            ' these lines.
                            c = era & " " & nam & " " & wrk
                            Idb.WriteLine(c)
                            cnt = cnt + 1
                            Continue While
                        End If
                    End If
                End If
            End If

            ' This is reached when the line has fewer than three fields.
            c = Common.UpgradeUtility.ResourcesGetString(6890) & Str(cnte)
            c = c & ":" & er2
            Ecnt = Ecnt + 1
' An error line holds a resource message, the count from Str (with its leading space) and the raw
' line. The dated header is written just before the first error.
SUBOK:
            If Ecnt = 1 Then
                ERR_FO.WriteLine(Space(15) & "ERROR LIST      " & SetDate())
                ERR_FO.WriteLine("")
            End If
            ERR_FO.WriteLine(c)
        End While
SUBEND:
        c = "ConvertCheck : DATA=" & er2 & "  " & ErrorToString()
        MsgBox(c, , Common.UpgradeUtility.ResourcesGetString(1570))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines of the form 'signal reference rest' into TNETPARA records with fixed defaults.
    ''' Element 0 is an empty placeholder, so records start at index 1.
    ''' </summary>
    Public Function GetNetData(ByVal FileName As String) As NetDef.TNETPARA()
        Dim e As Short
        Dim idb As New List(Of NetDef.TNETPARA)
        Dim p1, p2, p3, c As String
        Dim i, i1 As Integer
        Dim cc As NetDef.TNETPARA = Nothing

        InputType = 0
        OpenInput(FileName)

        idb.Add(Nothing)
        c = GetRecode(e)
        While e = 0
            If Trim(c) = "" Then GoTo Line1
            ' A line starting with a space or containing no space is skipped, and so is one with
            ' nothing after its second field. For 'GND U1 7' the fields are 'GND', 'U1' and '7'.
            i = InStr(1, c, " ")
            If i < 2 Then GoTo Line1
            p1 = Left(c, i - 1)
            i1 = Len(c)
            c = Right(c, i1 - i)
            i = InStr(1, c, " ")
            If i < 2 Then GoTo Line1
            p2 = Left(c, i - 1)
            i1 = Len(c)
            If i1 = i Then GoTo Line1
            ' The third field is everything after the second space, spaces included, and it is not
            ' trimmed.
            p3 = Right(c, i1 - i)
            cc.Sig = p1
            cc.Ref = p2
            cc.Tan = p3
            ' Every record gets flg 1, clr &HFF, and both MINL and MAXL set to -1; the position,
            ' type, attribute and group fields are cleared.
            cc.flg = 1
            cc.STYP = 0
            cc.SFLG = 0

            cc.X = 0
            cc.Y = 0
            cc.TSYU = 0
            cc.SATR = ""
            cc.GRP = ""
            cc.clr = &HFF
            cc.MINL = -1.0!
            cc.MAXL = cc.MINL
            idb.Add(cc)
Line1:
            c = GetRecode(e)
        End While

        Return idb.ToArray
    End Function
End Module
