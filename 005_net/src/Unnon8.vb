' Two netlist importers, Unnon8 and Unnon9, read parenthesised netlist text one record at a time
' through GetRecode. After a CADNES header, they write one "signal reference pin" line per
' connection to ConvertOut. Each skips input until its net section opens and takes each net's
' name, generating S1, S2, and so on when the name is missing. It then splits every node or pin
' entry into a reference and a pin. Problems go to ConvertEOut, with a heading written only before
' the first one, while ConvertData and ConvertErr count written and flagged lines.
Imports PCAD = net
Imports Common

Public Class Unnon8
    Inherits _Format

    ''' <summary>
    ''' Sets the display name and numeric index of this format on the _Format base.
    ''' </summary>
    Public Overrides Sub Initialize()
        FormatName = "KiCad"
        FormatIndex = 55
    End Sub

    ''' <summary>
    ''' Returns False for any input without reading data.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean

        Return False
    End Function

    ''' <summary>
    ''' Builds example lines, starting with Title, that show the layout Convert expects: a nets
    ''' section whose net lines carry (name …) and whose node lines carry (ref …) and (pin …).
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ptr As List(Of String) = New List(Of String)

        ptr.Add(Title)

        ptr.Add("")
        ptr.Add("")
        ptr.Add(Space(6) + "(export (version D)")
        ptr.Add(Space(8) + "(design")
        ptr.Add(Space(10) + "(source /Sample/Sample.0.sch)")
        ptr.Add(Space(10) + "(date ""2015/08/06 10:12:30"")")
        ptr.Add(Space(10) + "(tool ""eeschema (2013-07-07 BZR 4022)-stable"")")


        ptr.Add(Space(8) + "(components")
        ptr.Add(Space(10) + "(comp (ref P2)")
        ptr.Add(Space(10) + "(value AUV)")
        ptr.Add(Space(10) + "(libsource (lib conn) (part CONN_4))")
        ptr.Add(Space(10) + "(sheetpath (names /) (tstamps /))")
        ptr.Add(Space(10) + "(tstamp 55A35880))")
        ptr.Add(Space(10) + "(comp (ref P1)")
        ptr.Add(Space(10) + "(value PC)")
        ptr.Add(Space(10) + "(libsource (lib conn) (part CONN_4))")
        ptr.Add(Space(10) + "(sheetpath (names /) (tstamps /))")
        ptr.Add(Space(10) + "(tstamp 55A35890)))")

        ptr.Add(Space(8) + "(libparts")
        ptr.Add(Space(10) + "(libpart (lib device) (part CP1)")
        ptr.Add(Space(12) + "(description ""Condensateur polarise"")")
        ptr.Add(Space(12) + "(footprints")
        ptr.Add(Space(14) + "(fp CP*)")
        ptr.Add(Space(14) + "(fp SM*))")
        ptr.Add(Space(12) + "(fields")
        ptr.Add(Space(14) + "(field (name Reference) C)")
        ptr.Add(Space(14) + "(field (name Value) CP1)")
        ptr.Add(Space(14) + "(field (name Footprint) ~)")
        ptr.Add(Space(14) + "(field (name Datasheet) ~))")
        ptr.Add(Space(12) + "(pins")
        ptr.Add(Space(14) + "(pin (num 1) (name ~) (type passive))")
        ptr.Add(Space(14) + "(pin (num 2) (name ~) (type passive)))))")

        ptr.Add(Space(8) + "(libraries")
        ptr.Add(Space(10) + "(library (logical device)")
        ptr.Add(Space(12) + "(uri ""C:\\Program Files (x86)\\PELRANO\\Library\\device.lib""))")
        ptr.Add(Space(10) + "(library (logical Sample.0-cache)")
        ptr.Add(Space(12) + "(uri \\Sample.0-cache.lib))")
        ptr.Add(Space(10) + "(library (logical conn)")
        ptr.Add(Space(12) + "(uri ""C:\\Program Files (x86)\\PELRANO\\Library\\conn.lib""))))")

        ptr.Add(Space(8) + "(nets")
        ptr.Add(Space(10) + "(net (code 2) (name GND)")
        ptr.Add(Space(12) + "(node (ref P1) (pin 4))")
        ptr.Add(Space(12) + "(node (ref D2) (pin 2))")
        ptr.Add(Space(12) + "(node (ref P1) (pin 3))")
        ptr.Add(Space(12) + "(node (ref U1) (pin 5))")
        ptr.Add(Space(12) + "(node (ref C2) (pin 2)))")
        ptr.Add(Space(10) + "(net (code 3) (name +12V)")
        ptr.Add(Space(12) + "(node (ref R2) (pin 1))")
        ptr.Add(Space(12) + "(node (ref P1) (pin 2))")
        ptr.Add(Space(12) + "(node (ref C2) (pin 1))")
        ptr.Add(Space(12) + "(node (ref P1) (pin 1))")
        ptr.Add(Space(12) + "(node (ref U1) (pin 4)))))")

        Return ptr

    End Function
    ''' <summary>
    ''' Control moves between labels. Get2 scans to "(nets", Get10 scans to a net line, Get11 takes
    ''' its name and Get12 reads node lines. Get13, Get15 and Get14 log an unreadable node and
    ''' return to Get12. Reading ends when GetRecode sets num nonzero, and False is returned;
    ''' runtime errors jump to Just.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo Just
        Dim lin As String
        Dim num As Short

        Dim m, N1 As Integer


        Dim wstr As String
        Dim refin, pnin As String
        Dim si As Integer
        Dim sgn As String

        Dim cnt As Integer
        ' cnt counts nonblank lines read so far and is quoted in error messages to locate the
        ' offending line.
        cnt = 0

        ConvertData = 0
        ConvertErr = 0
        ' flg stays 0 until the first nonblank line, so the no-data message appears only when
        ' input ends before any content.
        Dim flg = 0
        ' N1 numbers the generated names for unnamed nets, giving S1, S2 and so on.
        N1 = 1

        sgn = ""
        refin = ""
        pnin = ""

        ConvertOut.WriteLine("CADNES,UNKNOW 8 netlist")
Get2:
        lin = GetRecode(num)

        ' A nonzero num means GetRecode returned no further record.
        If num <> 0 Then
            If flg = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            End If
            Return False
        End If
        Dim LinSv As String

        ' LinSv keeps the untrimmed line so error messages can quote it exactly.
        LinSv = lin

        If lin = "" Then
            GoTo Get2
        End If
        flg = 1
        cnt = cnt + 1
        lin = TABSP(lin)

        ' Only a line starting "(nets" opens the net section; components, libparts and libraries
        ' before it are ignored.
        If Left(lin, 5) <> "(nets" Then
            GoTo Get2
        End If
Get10:
        lin = GetRecode(num)

        If num <> 0 Then Return False

        LinSv = lin

        lin = Trim(lin)
        If lin = "" Then GoTo Get10

        cnt = cnt + 1

Get11:

        ' Lines not starting "(net" are skipped. Get12 also jumps here for lines that are neither
        ' net nor node lines, which sends scanning back to Get10.
        If Left(lin, 4) <> "(net" Then
            GoTo Get10
        End If
        ' For "(net (code 2) (name GND)", "(name" is at 15, so si = 19. Right takes the last 24 -
        ' 19 = 5 characters, " GND)", and trimming and dropping the final character leaves GND.
        si = InStr(lin, "(name")
        si = si + 4

        ' When "(name" is missing InStr gives 0, so si becomes 4, and the length test rejects a
        ' bare "(net" line.
        If si < 1 Or si >= Len(lin) Then
            GoTo Get10
        End If


        lin = Trim(Right(lin, Len(lin) - si))
        lin = Left(lin, Len(lin) - 1)


        ' A name written as an empty quoted pair counts as missing. The line is logged with its
        ' count and text, and a name S plus N1 is generated and reported with a fixed notice.
        If lin = """""" Then
            lin = UpgradeUtility.ResourcesGetString(3099) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            ' The heading with INFNAME and SetDate is written only while ConvertErr is 0, so it
            ' precedes the first error only; every error block below repeats this test.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 8")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(lin)
            ConvertErr += 1
            sgn = "S" & Trim(Str(N1))
            N1 = N1 + 1
            lin = "信号名を付加しました。　" & sgn
            ConvertEOut.WriteLine(lin)
        Else
            sgn = lin
            ' Every double quote is removed, so a quoted "+12V" becomes +12V.
            If InStr(sgn, """") > 0 Then
                sgn = ""
                For m = 1 To Len(lin)
                    If Mid(lin, m, 1) <> """" Then
                        sgn = sgn & Mid(lin, m, 1)
                    End If
                Next
            End If
        End If

        ' A name containing a space is logged but still used as is, so its output lines carry
        ' extra space-separated fields.
        If InStr(sgn, " ") > 0 Then
            lin = UpgradeUtility.ResourcesGetString(8474) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 8")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(lin)
            ConvertErr = ConvertErr + 1
        End If
Get12:
        lin = GetRecode(num)
        If num <> 0 Then Return False

        LinSv = lin

        lin = Trim(lin)
        If lin = "" Then
            GoTo Get12
        End If
        cnt = cnt + 1


        ' A new net line jumps straight to Get11, reusing the line already read rather than
        ' reading another.
        If Left(lin, 5) = "(net " Then GoTo Get11

        ' Any other line also goes to Get11, which skips it unless it starts "(net", ending this
        ' net's nodes.
        If Left(lin, 6) <> "(node " Then GoTo Get11

        refin = ""
        pnin = ""

        ' For "(node (ref P1) (pin 4))", "(ref" is at 7, so si = 10. The remainder is "P1) (pin
        ' 4))", the first ")" at 3 gives refin P1, and what is left is "(pin 4))".
        si = InStr(lin, "(ref")
        si = si + 3

        ' When this test holds, the empty branch falls through to Get13 and the node is logged as
        ' unreadable. Each parse failure below also reaches Get13 by falling out of the nested
        ' Ifs.
        If si < 1 Or si >= Len(lin) Then
        Else

            lin = Trim(Right(lin, Len(lin) - si))
            si = InStr(1, lin, ")")

            ' si of at least 2 guarantees the reference has one or more characters.
            If si >= 2 Then
                refin = Trim(Left(lin, si - 1))
                lin = Trim(Right(lin, Len(lin) - si))

                ' A node without a pin group logs message 6292 with the net name and count. Get15
                ' then appends the raw line.
                If Left(lin, 4) <> "(pin" Then

                    lin = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & sgn & vbCr & Str(cnt)
                    GoTo Get15

                Else
                    lin = Trim(Right(lin, Len(lin) - 4))
                    si = InStr(lin, ")")
                    ' The test requires text after the pin's ")". "4))" yields pin 4, while "4)"
                    ' alone falls to Get13.
                    If si >= 1 And si <> Len(lin) Then
                        lin = Left(lin, si - 1)
                        lin = Trim(lin)
                        If lin = "" Then
                            GoTo Get13
                        End If
                        pnin = lin
                        wstr = sgn & " " & refin & " " & pnin
                        ' The record is written before the space checks, so a reference or pin
                        ' containing a space is both output and logged.
                        ConvertOut.WriteLine(wstr)
                        ConvertData += 1


                        If InStr(refin, " ") > 0 Then
                            lin = UpgradeUtility.ResourcesGetString(8475) & " " & Str(cnt)
                            lin = lin & "<-->" & LinSv
                            lin = lin & vbCr & " REF= " & refin

                            ' Jumps to Get14 rather than Get15 because lin already includes LinSv.
                            GoTo Get14

                        End If
                        If InStr(pnin, " ") > 0 Then
                            lin = UpgradeUtility.ResourcesGetString(8476) & " " & Str(cnt)
                            lin = lin & "<-->" & LinSv
                            lin = lin & vbCr & " REF = " & refin & " PIN = (" & pnin & ")"

                            GoTo Get14

                        End If


                        ' A valid node goes straight on to the next line.
                        GoTo Get12
                    End If
                End If
            End If
        End If
' Entering at Get13 sets a generic message, Get15 appends the raw line and Get14 writes it.
' Control then returns to Get12, so the rest of the net is still read.
Get13:
        lin = UpgradeUtility.ResourcesGetString(11118) & " " & Str(cnt)
Get15:
        lin = lin & "<-->" & LinSv

Get14:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 8")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(lin)
        ConvertErr += 1
        GoTo Get12

' Any runtime error lands here; the message shows ErrorToString text and the method returns False.
Just:

        lin = "Net input of UNKNOW 8 format " & ErrorToString()
        MsgBox(lin, , UpgradeUtility.ResourcesGetString(1562))
        Return False

    End Function

End Class
''' <summary>
''' Reads a "(network" section in which each "(net NAME" is followed by a "(pins" line. The
''' following lines hold space-separated REF-PIN tokens, possibly over several lines.
''' </summary>
Public Class Unnon9
    Inherits _Format

    Public Overrides Sub Initialize()
        ' The display name is a resource string with "9" appended.
        FormatName = UpgradeUtility.ResourcesGetString(2870) & "9"
        FormatIndex = 56

    End Sub

    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean

        Return False
    End Function
    ''' <summary>
    ''' Example lines start with Title and show the network, net and pins layout Convert reads, with
    ''' the blocks before "(network" ignored.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ptr As List(Of String) = New List(Of String)

        ptr.Add(Title)

        ptr.Add("")
        ptr.Add(Space(6) + "(PCB 基板名")
        ptr.Add(Space(8) + " (description")
        ptr.Add(Space(10) + "  (timeStamp ""2016 07 28 06 10 11"")")
        ptr.Add(Space(8) + "  (program ""CAPTURE.EXE"" (Version ""16.5.0.p001""))")
        ptr.Add(Space(10) + "  (source ""Original data from OrCAD/CAPTURE schematic"")")
        ptr.Add(Space(10) + "  (title ""main-pcb"")")
        ptr.Add(Space(10) + "  (date ""Monday, July 25, 2016"")")
        ptr.Add(Space(10) + "  (document ""D:CIRCUIT\NET.DSN"")")
        ptr.Add(Space(10) + "  (revision ""1"")")
        ptr.Add(Space(10) + "  (organization """")")
        ptr.Add(Space(10) + "  (address1 """")")
        ptr.Add(Space(10) + "  (address2 """")")
        ptr.Add(Space(10) + "  (address3 """")")
        ptr.Add(Space(10) + "  (address4 """")")
        ptr.Add(Space(10) + "  (partvaluecombine ""{Value}"")")
        ptr.Add(Space(10) + "  (pcbfootprintcombine ""{PCB Footprint}""))")
        ptr.Add(Space(10) + " (structure )")
        ptr.Add(Space(10) + " (placement")
        ptr.Add(Space(10) + "  (component ""SW SLIDE-SPDT""")
        ptr.Add(Space(10) + "   (place SW1")
        ptr.Add(Space(10) + "    (property")
        ptr.Add(Space(10) + "     (timestamp 000A0EAF)")
        ptr.Add(Space(10) + "     (""Source Package"" ""SW SLIDE-SPDT"")")
        ptr.Add(Space(10) + "     (Value ""SW SLIDE-SPDT""))))")
        ptr.Add(Space(10) + " (library")
        ptr.Add(Space(10) + "  (image SN55451B/LCC_1")
        ptr.Add(Space(10) + "   (property")
        ptr.Add(Space(10) + "    (sourcelib D:CIRCUIT\NET.DSN))")
        ptr.Add(Space(10) + "   (pin 999 4")
        ptr.Add(Space(10) + "    (property")
        ptr.Add(Space(10) + "     (pinname CONT)")
        ptr.Add(Space(10) + "     (pintype 0)))")
        ptr.Add(Space(10) + " (network")
        ptr.Add(Space(10) + "  (net GND")
        ptr.Add(Space(10) + "    (property")
        ptr.Add(Space(10) + "     (nettype S))")
        ptr.Add(Space(10) + "   (pins")
        ptr.Add(Space(10) + "     R1-4 CN1-2 U1-3 C2-2 C3-2 R5-2 CN1-3 LED1-2 U2-3")
        ptr.Add(Space(10) + "     C9-2 R8-2 C8-2))")
        ptr.Add(Space(10) + "  (net S0001")
        ptr.Add(Space(10) + "   (pins")
        ptr.Add(Space(10) + "     JP2-1 SW1-1))")
        ptr.Add(Space(10) + "                     ・")
        ptr.Add(Space(10) + "                     ・")
        ptr.Add(Space(10) + "                     ・")
        ptr.Add(Space(10) + "                     ・")
        ptr.Add(Space(10) + ")")
        ptr.Add(Space(10) & "")


        Return ptr

    End Function
    ''' <summary>
    ''' Get2 scans to "(network", Get10 to the first net line and Get11 takes the name. Get12 skips
    ''' to "(pins", Get13 reads pin lines and Get14 parses one token at a time. Get16 and Get15 log
    ''' problems and resume.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo Just
        Dim lin As String
        Dim num As Short

        Dim m, N1 As Integer


        Dim wstr As String
        Dim siglin, refin, pnin As String
        ' rest holds the unparsed tokens of a line while Get16 logs a bad token, so parsing can
        ' resume after the error.
        Dim rest As String = ""
        Dim si As Integer
        Dim sgn As String

        Dim cnt As Integer
        cnt = 0

        ConvertData = 0
        ConvertErr = 0
        Dim flg = 0
        N1 = 1

        sgn = ""
        refin = ""
        pnin = ""

        ConvertOut.WriteLine("CADNES,UNKNOW 9 netlist")
Get2:
        lin = GetRecode(num)

        If num <> 0 Then
            If flg = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            End If
            Return False
        End If
        Dim LinSv As String

        LinSv = lin

        If lin = "" Then
            GoTo Get2
        End If
        flg = 1
        cnt = cnt + 1
        lin = TABSP(lin)

        If Left(lin, 8) <> "(network" Then
            GoTo Get2
        End If
Get10:
        lin = GetRecode(num)

        If num <> 0 Then Return False

        LinSv = lin

        lin = Trim(lin)
        If lin = "" Then GoTo Get10

        cnt = cnt + 1
        If Left(lin, 4) <> "(net" Then
            GoTo Get10
        End If
Get11:

        ' A line that is exactly "(net" has no name, so one is generated as S plus N1 and
        ' reported.
        If Len(lin) = 4 Then
            lin = UpgradeUtility.ResourcesGetString(3099) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 9")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(lin)
            ConvertErr += 1
            sgn = "S" & Trim(Str(N1))
            N1 = N1 + 1
            lin = "信号名を付加しました。　" & sgn
            ConvertEOut.WriteLine(lin)
        Else
            ' For "(net GND", the last 8 - 4 = 4 characters are " GND", trimmed to GND.
            sgn = Trim(Right(lin, Len(lin) - 4))
        End If

        If InStr(sgn, " ") > 0 Then
            lin = UpgradeUtility.ResourcesGetString(8474) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 9")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(lin)
            ConvertErr = ConvertErr + 1
        End If
Get12:
        lin = GetRecode(num)
        If num <> 0 Then Return False

        LinSv = lin

        lin = Trim(lin)
        If lin = "" Then
            GoTo Get12
        End If
        cnt = cnt + 1


        ' Lines such as the property block are skipped until "(pins" appears.
        If Left(lin, 5) <> "(pins" Then GoTo Get12

Get13:
        lin = GetRecode(num)
        If num <> 0 Then Return False
        LinSv = lin
        lin = Trim(lin)
        ' Lone ")" lines are skipped, so closing parentheses on their own lines do not reach token
        ' parsing.
        If lin = "" Or lin = ")" Then
            GoTo Get13
        End If
        cnt = cnt + 1


        ' A new "(net" line re-enters Get11 with that line, starting the next net.
        If Left(lin, 4) = "(net" Then GoTo Get11

Get14:
        refin = ""
        pnin = ""

        ' For "C9-2 R8-2 C8-2))", the first pass takes C9-2 and keeps "R8-2 C8-2))", and the next
        ' takes R8-2.
        si = InStr(lin, " ")

        ' The last token has no following space, so it is copied up to the first ")", giving C8-2
        ' from "C8-2))", and lin is emptied.
        If si < 1 Then
            siglin = ""
            For m = 1 To Len(lin)
                If Mid(lin, m, 1) = ")" Then
                    Exit For
                End If
                siglin = siglin & Mid(lin, m, 1)

            Next
            lin = ""
        Else
            siglin = Left(lin, si - 1)
            lin = Trim(Right(lin, Len(lin) - si))

        End If
        ' The token is split at its first "-", so LED1-2 gives reference LED1 and pin 2. A missing
        ' or leading "-" makes si less than 2 and goes to Get16.
        si = InStr(1, siglin, "-")
        If si < 2 Then
            GoTo Get16
        End If
        refin = Trim(Left(siglin, si - 1))
        pnin = Trim(Right(siglin, Len(siglin) - si))

        ' Written before the space checks, as in Unnon8.
        wstr = sgn & " " & refin & " " & pnin
        ConvertOut.WriteLine(wstr)
        ConvertData += 1


        If InStr(refin, " ") > 0 Then
            lin = UpgradeUtility.ResourcesGetString(8475) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            lin = lin & vbCr & " REF= " & refin

            GoTo Get15

        End If
        If InStr(pnin, " ") > 0 Then
            lin = UpgradeUtility.ResourcesGetString(8476) & " " & Str(cnt)
            lin = lin & "<-->" & LinSv
            lin = lin & vbCr & " REF = " & refin & " PIN = (" & pnin & ")"

            GoTo Get15

        End If
        ' Remaining tokens are parsed before the next line is read.
        If lin <> "" Then
            GoTo Get14
        End If
        GoTo Get13
Get16:
        ' The unparsed tokens are saved because lin is overwritten with the error message.
        rest = lin
        lin = UpgradeUtility.ResourcesGetString(11118) & " " & Str(cnt)
        lin = lin & "<-->" & LinSv

Get15:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 9")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(lin)
        ConvertErr += 1
        ' After a Get16 error, parsing continues with the saved tokens; otherwise the next line is
        ' read.
        If rest <> "" Then
            lin = rest
            rest = ""
            GoTo Get14
        End If
        GoTo Get13

' Any runtime error lands here; the message shows ErrorToString text and the method returns False.
Just:

        lin = "Net input of UNKNOW 9 format " & ErrorToString()
        MsgBox(lin, , UpgradeUtility.ResourcesGetString(1562))
        Return False
    End Function
End Class
