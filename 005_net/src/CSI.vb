' Reads and writes the CSI netlist text format on top of the _Format base class. Convert pulls
' lines from Inputs and skips everything up to a .NET line. It then turns each pin line inside a
' SIGNAL: block into one "signal ref tan" record on ConvertOut, counting records in ConvertData
' and logging bad lines to ConvertEOut with ConvertErr. PutDatas goes the other way, writing a
' list of pin rows as a full CSI file with .COM, .NET and .WID sections. Sample builds the help
' listing of the expected input layout.
Option Strict Off
Option Explicit On
Public Class CSI
    Inherits _Format

    ''' <summary>
    ''' Works as a label-driven state machine: LopStart hunts for .NET, LopNet hunts for SIGNAL:
    ''' headers and end markers, and LopRef reads pin lines until }. Returns True only on .EODNET or
    ''' .end of file; running out of input inside LopNet returns the default False without a
    ''' message.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_Renamed
        Dim st, buf As String

        Dim recCount As Integer
        Dim recFlag As Short
        Dim sig, ref, tan As String
        Dim LDAT As Short
        ' The counters live on the base class, so they are reset here before each conversion.
        ConvertData = 0
        ConvertErr = 0
        recFlag = 0

        Dim p As Short
        Dim OUTdata As String

        st = "CADNES,CSI netlist"
        ConvertOut.WriteLine(st)

LopStart:
        ' GetRecode sets LDAT when input is exhausted; recFlag tells whether any non-empty line
        ' was seen, which picks between the two messages.
        st = Inputs.GetRecode(LDAT)
        If LDAT Then
            If recFlag = 0 Then
                MsgBox((Common.UpgradeUtility.ResourcesGetString(2336)), MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
            Else
                MsgBox("Invalid CSI format", MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
            End If
            Return False
        End If

        ' OUTdata keeps the raw line so error messages can echo it even after st has been replaced
        ' by the Tabsp result.
        OUTdata = st
        If st = "" Then GoTo LopStart
        recFlag = 1
        recCount += 1

        st = Tabsp(st)
        If st = "" Then GoTo LopStart
        ' Everything before the .NET line, such as the .COM part list, is ignored.
        If st <> ".NET" Then
            GoTo LopStart
        End If

LopNet:

        st = Inputs.GetRecode(LDAT)
        If LDAT Then
            Exit Function
        End If

        OUTdata = st
        If st = "" Then GoTo LopNet

        recCount += 1

        st = Tabsp(st)
        If st = "" Then GoTo LopNet
        ' Both end markers are accepted; .end of file is the last line PutDatas writes.
        If st = ".EODNET" Or st = ".end of file" Then
            Return True
        End If

        ' Lines not starting with SIGNAL: are skipped here, which also skips the remaining pin
        ' lines of a block after an error has sent control back to LopNet.
        If Left(st, 7) <> "SIGNAL:" Then GoTo LopNet

        If Len(st) >= 8 Then

            ' Drops the seven-character prefix: "SIGNAL: GND 0 {" gives st "GND 0 {" and sig
            ' "GND". A header with nothing after the prefix, or with no space after the name,
            ' falls out of both Ifs into Err2.
            st = Trim(Right(st, Len(st) - 7))
            If st = "" Then GoTo Err2
            p = InStr(st, " ")
            If p >= 1 Then
                sig = Trim(Left(st, p - 1))
                If sig = "" Then
                    st = (Common.UpgradeUtility.ResourcesGetString(3099)) + " " + Str(recCount)
                    st = (st + "<-->" + OUTdata)
                    ConvertEOut.WriteLine(st)
                    ConvertErr += 1
                End If

                p = InStr(sig, " ")
                If p > 0 Then GoTo Err2

LopRef:
LopErr:
                ' LopRef and LopErr are the same point: each pin line of the current block is read
                ' here until a line reducing to } returns to LopNet.
                st = Inputs.GetRecode(LDAT)
                If LDAT Then
                    Exit Function
                End If

                OUTdata = st
                If st = "" Then GoTo LopErr

                recCount += 1

                st = Tabsp(st)
                If st = "" Then GoTo LopErr
                If st = "}" Then GoTo LopNet

                ' Splits "C40 1 1" into ref "C40" and tan "1". The tan must be followed by a
                ' space, so a line with only one or two fields goes to Err5; fields after tan are
                ' ignored.
                ref = "" : tan = ""
                p = InStr(st, " ")
                If p >= 1 Then
                    If p = 1 Then
                        GoTo Err5
                    Else
                        ref = Trim(Left(st, p - 1)) 'ref

                        If Len(st) = p Then
                            GoTo Err5
                        Else
                            st = Right(st, Len(st) - p)
                            st = Trim(st)
                            If st = "" Then
                                GoTo Err5
                            Else
                                p = InStr(st, " ")
                                If p < 1 Then
                                    GoTo Err5
                                Else
                                    tan = Trim(Left(st, p - 1)) 'tan
                                End If
                            End If
                        End If
                    End If
                Else
                    GoTo Err5
                End If

                buf = sig + " " + ref + " " + tan
                ConvertOut.WriteLine(buf)
                ConvertData += 1
                GoTo LopRef
            End If
        End If

' Error chain: Err2 and Err5 set the message, Err3 appends the raw line, Err4 writes it. The
' file-name and date header goes out only while ConvertErr is still zero, so it appears once
' before the first logged error.
Err2:
        st = (Common.UpgradeUtility.ResourcesGetString(8474)) + " " + Str(recCount)

Err3:
        st = (st + "<-->" + OUTdata)

Err4:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
            ConvertEOut.WriteLine((Common.UpgradeUtility.ResourcesGetString(2395)) + "CSI")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(st)
        ConvertErr += 1
        ' After logging, scanning resumes at LopNet, so one bad line does not end the conversion.
        GoTo LopNet

Err5:
        st = (Common.UpgradeUtility.ResourcesGetString(11118)) + " " + Str(recCount)
        GoTo Err3

Err_Renamed:
        ' Runtime errors land here; the cursor is reset before the message box and the conversion
        ' reports failure.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        st = "Net input of CSI format: " + ErrorToString()
        MsgBox(st, MsgBoxStyle.OkOnly, (Common.UpgradeUtility.ResourcesGetString(1562)))
        Return False

    End Function
    '-----------------------------------------------------------------------------*
    Public Overrides Sub Initialize()
        FormatName = "CSI"
        FormatIndex = 2
    End Sub
    '-----------------------------------------------------------------------------*
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        ' Rows are expected grouped by signal: a new SIGNAL block starts whenever the trimmed Sig
        ' differs from the previous row's, so rows of one signal that are not adjacent produce
        ' separate blocks.
        On Error GoTo Err_Renamed
        Dim st As String
        Dim jj As Integer
        Dim ref, sig As String, re, sc, tan As String
        st = ""
        sig = ""

        ConvertOut.WriteLine("* CSI Netlist Ver 1.0")
        ConvertOut.WriteLine(".COM")
        ConvertOut.WriteLine(".EODCOM")
        ConvertOut.WriteLine(".NET")

        ' jj is Integer, so the row count is not limited to the Short range.
        For jj = 0 To data.Count - 1
            With data(jj)
                ref = Trim(.Sig)
            End With
            If ref <> sig Then
                sig = ref
                ' st stays empty until the first pin line is written, so no closing brace is
                ' emitted before the first block.
                If st <> "" Then
                    ConvertOut.WriteLine("}")
                End If
                sc = UCase(ref)
                ' And binds tighter than Or, so the test reads: below "0", or between "9" and "A",
                ' or above "Z". A name starting with anything other than a digit or letter, such
                ' as "+5V", is written as "\+5V".
                If Left(sc, 1) < "0" Or Left(sc, 1) > "9" And Left(sc, 1) < "A" Or Left(sc, 1) > "Z" Then
                    ref = "\" & ref
                End If
                ConvertOut.WriteLine("SIGNAL: " & ref & " 0 {")
            End If

            With data(jj)
                re = Trim(.Ref)
            End With

            With data(jj)
                tan = Trim(.Tan)
            End With

            ' Each pin line ends with a constant 1; Convert reads back only the first two fields.
            st = "    " & re & " " & tan & " 1"
            ConvertOut.WriteLine(st)
        Next jj
        ' Closes the last open block, then writes the net end marker and a fixed default width
        ' section.
        ConvertOut.WriteLine("}")
        ConvertOut.WriteLine(".EODNET")

        ConvertOut.WriteLine(".WID")
        ConvertOut.WriteLine(".DEFWID 12.00 mil")
        ConvertOut.WriteLine(".EODWID")

        ConvertOut.WriteLine(".end of file")
        Return True

Err_Renamed:
        ' On a runtime error the message is shown and the function returns its default False.
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")

    End Function
    ''' <summary>
    ''' Returns a title line followed by an annotated example CSI file, each line indented ten
    ''' spaces; the Japanese notes are display text, not part of the format.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)
        Sample.Add(Title()) : Sample.Add("")
        Sample.Add("") : Sample.Add(Space(10) & "* CSI Netlist Ver 1.0")
        Sample.Add(Space(10) & ".COM")
        Sample.Add(Space(10) & "C46 105K25V ***")
        Sample.Add(Space(10) & "C51 105K25V ***")
        Sample.Add(Space(10) & "C9  105K25V ***")
        Sample.Add(Space(10) & "R18 22  UNDEFINE")
        Sample.Add(Space(10) & "R13 22  UNDEFINE")
        Sample.Add(Space(10) & ".EODCOM　　　　　　　　　　　　　.COMからここまでは必要ありません")
        Sample.Add(Space(10) & ".NET　　　　　　　　　　　　　　ネットデータの始まりで必ず必要です")
        Sample.Add(Space(10) & "SIGNAL: 信号名△0 {")
        Sample.Add(Space(10) & "　参照名△ピン番号△ ?????")
        Sample.Add(Space(10) & "    　　　　　・")
        Sample.Add(Space(10) & "    　　　　　・")
        Sample.Add(Space(10) & "}")
        Sample.Add(Space(10) & "SIGNAL: 信号名△0 {")
        Sample.Add(Space(10) & "　参照名△ピン番号 △?????")
        Sample.Add(Space(10) & "    　　　　　・")
        Sample.Add(Space(10) & "    　　　　　・")
        Sample.Add(Space(10) & "}")
        Sample.Add(Space(10) & "SIGNAL: GND 0 {")
        Sample.Add(Space(10) & "    C40 1 1")
        Sample.Add(Space(10) & "    R78 1 1")
        Sample.Add(Space(10) & "    IC11 V_0 5")
        Sample.Add(Space(10) & "    R80 1 1")
        Sample.Add(Space(10) & "    VA2 2 1")
        Sample.Add(Space(10) & "    C34 1 1")
        Sample.Add(Space(10) & "    P4 GND 5")
        Sample.Add(Space(10) & "}")
        Sample.Add(Space(10) & ".EODNET                     　　ネットデータの終わり""")
        Sample.Add(Space(10) & "                      　　　　　※△ １つ以上の空白 又はタブ")
    End Function
End Class
