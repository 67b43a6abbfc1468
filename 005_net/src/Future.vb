' Reads and writes FUTURE NET/DASH 2 netlists. Convert checks the first record for a NETLIST,2 or
' PINLIST,2 header, then reads the input one record at a time through GetRecode. It writes 'net
' ref pin' lines to ConvertOut and numbered diagnostics to ConvertEOut, counting results in
' ConvertData and errors in ConvertErr. The NETLIST path writes each pin as soon as it is parsed,
' while the PINLIST path collects PINLIST records, may pass them to Pinsort, and writes them when
' input ends. PutDatas turns a list of PINLIST records into NETLIST,2 text that the NETLIST path
' of Convert can read back.
Imports Common
Imports Common.UpgradeUtility

Public Class Future : Inherits _Format

    ''' <summary>
    ''' Takes the display name from resource 2396 and sets this format's FormatIndex to 10.
    ''' </summary>
    Public Overrides Sub Initialize()
        FormatName = ResourcesGetString(2396)
        FormatIndex = 10
    End Sub

    ''' <summary>
    ''' Writes the records as one NETLIST,2 drawing: a fixed header, then a new SIG block whenever
    ''' the trimmed Sig differs from the previous record's, with one PIN line per record. Grouping
    ''' looks only at neighbouring records, so a signal whose records are not adjacent gets more
    ''' than one block. A runtime error shows a message box and ends the function.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        Dim i As Integer
        Dim nsig As String
        'ネットの出力
        On Error GoTo PutDatas_Err
            ConvertOut.WriteLine("NETLIST,2")
            ConvertOut.WriteLine("(DRAWING,PELRANO,NET,1-1")
            ConvertOut.WriteLine("DATA,50,PELRANO TO FUTURENET NETLIST CONVERSION")
            Dim tmp As String = ""
            Dim oldsig As String = ""
            For i = 0 To data.Count - 1
                With data(i)
                    nsig = Trim(.Sig)
                    Dim fref As String = Trim(.Ref)
                    Dim ftan As String = Trim(.Tan)
                    ' The ')' before each new SIG line closes the previous block; on the first
                    ' signal it closes the DRAWING block opened in the header.
                    If nsig <> oldsig Then
                        oldsig = nsig
                        ConvertOut.WriteLine(")")
                        ' The signal goes in the second and last fields; Convert reads the last
                        ' field as the net name and falls back to the earlier fields only when it
                        ' is blank.
                        ConvertOut.WriteLine("(SIG,," & nsig & ",,," & nsig)
                    End If
                    ' Usage and symbol fields are fixed at 1-1 and 1 and the attribute at 23.
                    ' Convert skips the first two and reads the reference and the text after the
                    ' attribute's comma. For Ref U3 and Tan 5 this writes 'PIN,1-1,1,U3,23,5'.
                    tmp = "PIN,1-1,1," & fref & ",23," & ftan
                    ConvertOut.WriteLine(tmp)
                End With
            Next
            ' Closes the last SIG block; with an empty list it closes the DRAWING block and no SIG
            ' block is written.
            ConvertOut.WriteLine(")")
            Exit Function
        PutDatas_Err:
            MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "FUTURE NET, DASH2 エラ－")
            Exit Function

    End Function

    ''' <summary>
    ''' Dispatches on the header record, then runs one of two goto-driven loops until GetRecode
    ''' reports a nonzero retcode. ConvertData and ConvertErr are reset first so they count only
    ''' this run. i is the line number used in messages: it starts at 1 for the header and is raised
    ''' only for non-blank records, so blank lines are not counted.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        Dim retcode As Short
        Dim tmp, shead As String
        Dim i, j As Integer
        Dim data As New List(Of PINLIST) 'List of Data
            On Error GoTo Convert_Err
            i = 1
            ConvertData = 0
            ConvertErr = 0
            ' A failure reading the first record shows a message box, unlike later failures, which
            ' end the conversion quietly.
            shead = GetRecode(retcode)
            If retcode <> 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Function
            End If
            shead = Trim(shead)
            ' The header is compared after trimming, so spaces around it are allowed.
            If shead <> "NETLIST,2" And _
               shead <> "PINLIST,2" Then
                MsgBox("Invalid FUTURE NET/DASH 2 format", MsgBoxStyle.OkOnly, "Error")
                Exit Function
            End If
            If shead = "PINLIST,2" Then
                GoTo PinListConvert

            End If
            Dim ffile As String

            Dim fsig As String
            Dim fsignal As String
            Dim ftan As String
            Dim fref As String
            Dim fnet As String
            shead = "CADNES,FUTURE NET/DASH 2 netlist"
            ConvertOut.WriteLine(shead)
' LOOP1 skips records until a '(SIG,' line opens a signal block, so DRAWING and SYM sections are
' ignored. A nonzero retcode here or in LOOP2 ends the NETLIST conversion.
LOOP1:
                shead = GetRecode(retcode)
                If retcode <> 0 Then
                    Exit Function
                End If
                ' ffile keeps the untrimmed record for error messages.
                ffile = shead
                shead = Trim(shead)
                If shead = "" Then GoTo LOOP1
                i = i + 1

SIGLINE:
                'SIG行かどうか
                If Left(shead, 5) <> "(SIG," Then GoTo LOOP1
                fsig = "" : fsignal = "" : fref = "" : ftan = "" : fnet = ""

                ' Each step takes the text before the next comma as a field and drops it with its
                ' comma. The fields are fsig, fsignal, fref and ftan, and the remainder is fnet.
                ' For '(SIG,,***000001,1-1,5,***000001' the first field is empty, so fsig stays
                ' blank, fsignal is ***000001, fref 1-1, ftan 5 and fnet ***000001.
                shead = Right(shead, Len(shead) - 5)
                j = InStr(shead, ",")
                ' A missing comma or a line ending right after a comma goes to PINLENF. fnet is
                ' still blank there, so control returns to LOOP1 and this block's PIN lines are
                ' skipped.
                If j < 1 Then GoTo PINLENF
                If j > 1 Then

                    fsig = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENF
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENF
                If j > 1 Then

                    fsignal = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENF
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENF
                If j > 1 Then

                    fref = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENF
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENF
                If j > 1 Then

                    ftan = Trim(Left(shead, j - 1))
                End If
                ' A line ending just after the attribute's comma is still accepted if the first or
                ' second field can supply the net name.
                If Len(shead) = j Then
                    If fsignal <> "" Or fsig <> "" Then GoTo PINLENL
                    GoTo PINLENF
                End If
                fnet = Right(shead, Len(shead) - j)
PINLENL:
                ' A blank last field takes the net name from the first field, or failing that the
                ' second.
                If fnet = "" Then
                    If fsig <> "" Then
                        fnet = fsig
                    Else
                        fnet = fsignal
                    End If
                End If
                ' With no name at all the error is logged, and because fnet is blank PINLENNAME
                ' sends control back to LOOP1, dropping the block.
                If fnet = "" Then
                    shead = ResourcesGetString(3099) & " " & Str(i)
                    GoTo PINLENNAME
                End If

                ' A space in the net name is only logged; the block's pins are still written with
                ' that name.
                If InStr(fnet, " ") > 0 Then


                    tmp = ResourcesGetString(8474) & " " & Str(i) & "<-->" & ffile
                    ' The log header with the input file name and date is written only before the
                    ' first error of a run, while ConvertErr is still 0. The same pattern repeats
                    ' at each error below.
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(tmp)
                    ConvertErr += 1
                End If

' LOOP2 reads the pins of the current block. A ')' ends it, a new '(SIG,' starts the next block
' without a closing line, and other non-PIN records are skipped.
LOOP2:
                shead = GetRecode(retcode)
                If retcode <> 0 Then
                    Exit Function
                End If
                ffile = shead
                shead = Trim(shead)
                If shead = "" Then GoTo LOOP2
                i = i + 1
                If Left(shead, 1) = ")" Then GoTo LOOP1
                If Left(shead, 5) = "(SIG," Then GoTo SIGLINE
                If Left(shead, 4) <> "PIN," Then GoTo LOOP2
                fref = ""
                ftan = ""

                ' The first two fields of a PIN line are skipped; each must exist and be followed
                ' by more text, or the line goes to PINLENERR. For 'PIN,1-1,4,U3,23,5' this leaves
                ' 'U3,23,5', so fref is U3, 23 is skipped and ftan is 5.
                shead = Right(shead, Len(shead) - 4)
                j = InStr(shead, ",")
                If j < 1 OrElse Len(shead) = j Then GoTo PINLENERR
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 OrElse Len(shead) = j Then GoTo PINLENERR
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                ' A reference with no comma after it falls through to PINLENF. fnet is set, so the
                ' message is logged and reading continues at LOOP2.
                If j >= 1 Then


                    If j > 1 Then
                        fref = Trim(Left(shead, j - 1))
                    End If

                    If fref = "" Then GoTo PINLENERR
                    ' A trailing comma after the reference, a missing attribute comma or a blank
                    ' pin number go to PINLENREFSHORT. A trailing comma after the attribute is
                    ' reported through PINLENNAME, naming the reference.
                    If Len(shead) = j Then GoTo PINLENREFSHORT
                    shead = Right(shead, Len(shead) - j)

                    j = InStr(shead, ",")
                    If j < 1 Then GoTo PINLENREFSHORT
                    If Len(shead) = j Then
                        shead = ResourcesGetString(5444) & " REF= " & fref & vbCr & Str(i)
                        GoTo PINLENNAME
                    End If
                    ' Everything after the attribute's comma becomes the pin number, so any
                    ' further commas stay in it.
                    ftan = Right(shead, Len(shead) - j)
                    ftan = Trim(ftan)
                    If ftan = "" Then GoTo PINLENREFSHORT

                    ' Each valid pin is written at once, in input order, as 'net ref pin', for
                    ' example '***000001 U3 5'; this path does no sorting.
                    ffile = fnet & " " & fref & " " & ftan

                    ConvertOut.WriteLine(ffile)
                    ConvertData += 1
                    ' Spaces in the reference or pin number are logged after the line is written,
                    ' so such lines stay in the output.
                    If InStr(fref, " ") > 0 Then

                        tmp = ResourcesGetString(8475) & " " & Str(i) & "<-->" & ffile & vbCr & " REF= " & fref
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(tmp)
                        ConvertErr += 1
                    End If

                    If InStr(ftan, " ") > 0 Then

                        tmp = ResourcesGetString(8476) & " " & Str(i) & "<-->" & ffile & vbCr & " REF = " & fref & " PIN = (" & ftan & ")"
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(tmp)
                        ConvertErr += 1
                    End If

                    GoTo LOOP2
                End If
' PINLENF and PINLENNAME share the logging code. PINLENF supplies a generic message, while
' PINLENNAME arrives with its message already in shead. A blank fnet means the SIG line was bad,
' so the block is skipped via LOOP1; otherwise the bad line was a pin and the next pin is read.
PINLENF:
                shead = ResourcesGetString(11117) & " " & Str(i)
PINLENNAME:
                shead = shead & "<-->" & ffile
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(shead)
                ConvertErr += 1
                If fnet = "" Then GoTo LOOP1
                GoTo LOOP2
' PINLENERR and PINLENREFSHORT log the pin line with its number and go on with the next record of
' the same block.
PINLENERR:
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                    ConvertEOut.WriteLine(" ")
                End If
                shead = ResourcesGetString(6297) & " Line No.= " & Str(i) & "<-->" & ffile
                ConvertEOut.WriteLine(shead)
                ConvertErr += 1
                GoTo LOOP2
PINLENREFSHORT:
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                    ConvertEOut.WriteLine(" ")
                End If
                shead = ResourcesGetString(5447) & " Line No.= " & Str(i) & "<-->" & ffile
                ConvertEOut.WriteLine(shead)
                ConvertErr += 1
                GoTo LOOP2


' This path reads pins per component rather than per net. Records are collected in data and
' written only when input ends, so Pinsort can reorder them first.
PinListConvert:

            data.Clear()
            shead = "CADNES,ﾌｭﾁｬ-ﾈｯﾄ､ﾀﾞｯｼｭ2 ﾋﾟﾝﾘｽﾄ"
            ConvertOut.WriteLine(shead)
' LOOP3 skips records until a '(SYM,' line opens a component. A nonzero retcode anywhere in this
' path goes to EndConvert, so collected records are still written.
LOOP3:
                shead = GetRecode(retcode)
                If retcode <> 0 Then GoTo EndConvert
                shead = Trim(shead)
                If shead = "" Then
                    GoTo LOOP3
                End If
                i += 1

                'SYM行かどうか
                If Left(shead, 5) <> "(SYM," Then
                    GoTo LOOP3
                End If
                fsig = ""
                fsignal = ""
                ftan = ""
                ' Looks for the component's 'DATA,2,' line, skipping other records. A ')' before
                ' it abandons the symbol. 'DATA,2,' with nothing after it is logged and the search
                ' goes on. A reference containing a space is logged but still used.
                Do
                    fref = ""
                    shead = GetRecode(retcode)
                    If retcode <> 0 Then GoTo EndConvert
                    shead = Trim(shead)
                    If shead = "" Then
                        Continue Do
                    End If
                    ffile = shead
                    i += 1

                    If Left(shead, 1) = ")" Then GoTo LOOP3
                    If Left(shead, 7) <> "DATA,2," Then Continue Do
                    ffile = shead
                    If Len(shead) < 8 Then
                        shead = ResourcesGetString(6297) & " Line No.= " & Str(i) & "<-->" & ffile
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(shead)
                        ConvertErr += 1
                        Continue Do
                    End If
                    ' fref keeps this value for every PIN line of the symbol, since LOOP5 does not
                    ' reset it.
                    fref = Trim(Right(shead, Len(shead) - 7))
                    If InStr(fref, " ") > 0 Then

                        tmp = "参照名に空白があります。　エラー 行番号 " & Str(i) & "<-->" & ffile
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(tmp)
                        ConvertErr += 1
                    End If
                    Exit Do
                Loop

' LOOP5 reads the symbol's pins until ')' returns to LOOP3; records other than PIN lines are
' skipped.
LOOP5:
                shead = GetRecode(retcode)
                If retcode <> 0 Then
                    GoTo EndConvert
                End If
                shead = Trim(shead)
                If shead = "" Then GoTo LOOP5
                i += 1
                If Left(shead, 1) = ")" Then GoTo LOOP3
                If Left(shead, 4) <> "PIN," Then GoTo LOOP5
                ffile = shead
                fnet = ""
                ' The second field is the net name, the next three are skipped and the rest is the
                ' pin number. For 'PIN,,GND,1-1,5,23,15' under 'DATA,2,CN1' this gives net GND and
                ' pin 15, stored as (GND, CN1, 15). fsig only receives skipped fields.
                shead = Right(shead, Len(shead) - 4)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENERR2
                If j > 1 Then


                    fsig = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENERR2
                shead = Right(shead, Len(shead) - j)

                j = InStr(shead, ",")
                ' j < 2 rejects both a missing comma and an empty net field. The blank-name branch
                ' below is reached only for a field of spaces, which is logged and replaced by
                ' ERROR_SIGNAL_NAME.
                If j < 2 Then GoTo PINLENERR2
                fnet = Trim(Left(shead, j - 1))
                If fnet = "" Then
                    tmp = ResourcesGetString(3099) & " " & Str(i)
                    tmp = tmp & "<-->" & ffile
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(tmp)
                    ConvertErr += 1
                    fnet = "ERROR_SIGNAL_NAME"
                End If
                If Len(shead) = j Then GoTo PINLENERR2
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENERR2
                If j > 1 Then
                    fsig = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENERR2
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENERR2
                If j > 1 Then
                    fsig = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENERR2
                shead = Right(shead, Len(shead) - j)
                j = InStr(shead, ",")
                If j < 1 Then GoTo PINLENERR2
                If j > 1 Then
                    fsig = Trim(Left(shead, j - 1))
                End If
                If Len(shead) = j Then GoTo PINLENERR2
                shead = Trim(Right(shead, Len(shead) - j))
                If shead = "" Then GoTo PINLENERR2
                'FUTURE NETではﾈｯﾄ名や部品番号に空白を使用出来ない
                If InStr(fnet, " ") > 0 OrElse InStr(fref, " ") > 0 OrElse InStr(shead, " ") > 0 Then
                    GoTo PINLENERR2
                End If
                ' ConvertData rises with each Add, so it matches data.Count and bounds the output
                ' loop at EndConvert.
                data.Add(New PINLIST(fnet, fref, shead))

                ConvertData += 1
                If InStr(fnet, " ") > 0 Then
                    tmp = ResourcesGetString(8474) & " " & Str(i) & "<-->" & ffile
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(tmp)
                    ConvertErr += 1
                End If
                If InStr(shead, " ") > 0 Then


                    tmp = "端子名に空白があります。　エラー 行番号 " & Str(i) & "<-->" & ffile
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(tmp)
                    ConvertErr += 1
                End If
                GoTo LOOP5
' A malformed PIN line is logged with its line number and dropped, and the next pin is read.
PINLENERR2:
                shead = ResourcesGetString(5447) & " Line No.= " & Str(i) & "<-->" & ffile
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "FUTURE NET/DASH 2")

                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(shead)
                ConvertErr += 1
                GoTo LOOP5

' Reached when GetRecode returns nonzero in the PINLIST path. Pinsort runs only when more than two
' records were collected. Each record is then written trimmed as 'net ref pin', and the list is
' cleared.
EndConvert:
                If ConvertData > 2 Then
                    Pinsort(data)
                End If
                For j = 0 To ConvertData - 1
                    ffile = Trim(data(j).Sig) & " " & Trim(data(j).Ref) & " " & Trim(data(j).Tan)

                    ConvertOut.WriteLine(ffile)
                Next j
                data.Clear()
                Exit Function

' Runtime errors from either path land here. The cursor is reset and the error text shown. Records
' still held in data are not written.
Convert_Err:
        Cursor.Current = Cursors.Default
        shead = "Net Input of FUTURE NET/DASH 2 format " & ErrorToString()
        MsgBox(shead, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the help text: the title, the NETLIST,2 layout with an example, then the PINLIST,2
    ''' layout with an example. The notes mark optional fields and allow spaces around commas, which
    ''' Convert trims. The SIG lines after the last symbol in the PINLIST example are not PIN
    ''' records, so Convert skips them.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ret As New List(Of String)


        ret.Add(Title)
        ret.Add("")
        ret.Add("")
        ret.Add(Space(10) & "NETLIST,2")
        ret.Add(Space(10) & "(SIG,<buss>,<signal>,<ref>,<attribute>,信号名")
        ret.Add(Space(10) & "PIN,<図面使用回数>,<シンボル参照番号>,参照名,<ピンフィ－ルドの属性番号>,")
        ret.Add(Space(10) & "端子番号)")
        ret.Add(" ")
        ret.Add(Space(10) & "※ <....> は省略可能を示します。")
        ret.Add(" ")
        ret.Add(Space(10) & "カンマの前後の空白は有ってもかまいません。")
        ret.Add(Space(10) & "ＯＲＣＡＤで出力する場合は出力オプション／Ｎ／Ｐを付けて下さい。")
        ret.Add(Space(10) & "信号名が無い場合は<buss>を信号名にし、<buss>も無い場合は<attribute>を信号名に")
        ret.Add(Space(10) & "します。<attribute>も無い場合はエラ－とし信号名をExxxxxxnとします。")
        ret.Add(" ")


        ret.Add(Space(10) & "NETLIST,2")
        ret.Add(Space(10) & "(DRAWING,ORCAD,NET,1-1")
        ret.Add(Space(10) & "DATA,50,ORCAD TO FUTURE NETLIST CONVERSION")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SYM,1-1,1")
        ret.Add(Space(10) & "DATA,2,R1")
        ret.Add(Space(10) & "DATA,3,100")
        ret.Add(Space(10) & "DATA,23,1")
        ret.Add(Space(10) & "DATA,23,2")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SIG,,***000001,1-1,5,***000001")
        ret.Add(Space(10) & "PIN,1-1,4,U3,23,5")
        ret.Add(Space(10) & "PIN,1-1,4,R2,23,2")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SIG,,***000002,1-1,5,***000002")
        ret.Add(Space(10) & "PIN,1-1,4,Q1,23,2")
        ret.Add(Space(10) & "PIN,1-1,4,R1,23,2")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SIG,,VCC,1-1,5,VCC")
        ret.Add(Space(10) & "PIN,1-1,2,R2,23,1")
        ret.Add(Space(10) & "PIN,1-1,1,R1,23,1")
        ret.Add(Space(10) & ")")

        ret.Add(Space(10) & "PINLIST,2")
        ret.Add(Space(10) & "(DRAWING,ORCAD.PIN,1-1")
        ret.Add(Space(10) & "(SYM,1")
        ret.Add(Space(10) & "DATA,2,参照名")
        ret.Add(Space(10) & "PIN,,信号名,<図面使用回数>,<シンボル参照番号>,<ピンフィ－ルドの属性番号>,")
        ret.Add(Space(10) & "端子番号)")
        ret.Add(" ")
        ret.Add(Space(10) & "※ <....> は省略可能を示します。")
        ret.Add(" ")
        ret.Add(Space(10) & "カンマの前後の空白は有ってもかまいません。")
        ret.Add(Space(10) & "信号名が無い場合はエラ－とし信号名をExxxxxxnとします。")
        ret.Add(" ")

        ret.Add(Space(10) & "PINLIST,2")
        ret.Add(Space(10) & "(DRAWING,ORCAD.PIN,1-1")
        ret.Add(Space(10) & "(SYM,1")
        ret.Add(Space(10) & "DATA,2,CN1")
        ret.Add(Space(10) & "DATA,3,DIN96PA")
        ret.Add(Space(10) & "PIN,,***000001,1-1,5,23,1")
        ret.Add(Space(10) & "PIN,,***000004,1-1,5,23,2")
        ret.Add(Space(10) & "PIN,,GND,1-1,5,23,15")
        ret.Add(Space(10) & "PIN,,***000041,1-1,5,23,16")
        ret.Add(Space(10) & "PIN,,GND,1-1,5,23,17")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SYM,2")
        ret.Add(Space(10) & "DATA,2,CN4")
        ret.Add(Space(10) & "DATA,3,DIN96PA")
        ret.Add(Space(10) & "PIN,,***000002,1-1,5,23,1")
        ret.Add(Space(10) & "PIN,,***000005,1-1,5,23,2")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "(SYM,3")
        ret.Add(Space(10) & "DATA,2,CN7")
        ret.Add(Space(10) & "DATA,3,DIN96PA")
        ret.Add(Space(10) & "PIN,,***000003,1-1,5,23,1")
        ret.Add(Space(10) & "PIN,,***000006,1-1,5,23,2")
        ret.Add(Space(10) & "PIN,,***000009,1-1,5,23,3")
        ret.Add(Space(10) & "PIN,,GND,1-1,5,23,7")
        ret.Add(Space(10) & "PIN,,V5-,1-1,5,23,32")
        ret.Add(Space(10) & ")")
        ret.Add(Space(10) & "SIG,GND,1-1,5,GND")
        ret.Add(Space(10) & "SIG,V12-,1-1,5,V12-")
        ret.Add(Space(10) & "SIG,V5-,1-1,5,V5-")
        ret.Add(Space(10) & "SIG,VCC,1-1,5,VCC")
        ret.Add(Space(10) & "SIG,V12+,1-1,5,V12+")
        ret.Add(Space(10) & ")")

        Sample = ret


    End Function
End Class
