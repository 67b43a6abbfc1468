' Reads a CSI EDA 5 netlist, whose node lines have the form Net.signal.Node = ref.pin, and writes
' each node as a space-separated "signal ref pin" line after a CADNES header; PutDatas writes the
' reverse layout, and Sample returns help text showing it. Convert skips records until the first
' Net. or NET. line, then parses node lines until input ends or a "* Net Color Transfer" line
' appears. A malformed line is written to ConvertEOut and counted in ConvertErr, and parsing goes
' on with the next record. The first error of a run also writes a three-line header, keyed on
' ConvertErr still being zero.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Common
Public Class CSIEDA5
	Inherits net._Format
    Public Overrides Sub Initialize()
        'フォーマット名の設定（１行目）
        FormatName = "CSI EDA 5 Netlist5"
        'フォーマットデータの設定
        FormatIndex = FormatList.CSIEDA5
    End Sub

    Public Overrides Function Convert() As Boolean
        'ネットリストの変換
        '         <<Net input of CSI EDA 5 format>>
        Dim errflg As Short
        ' Stays 0 until a non-empty record has been read, so a read failure can tell an empty
        ' input from one that has no Net. line.
        Dim line_number As Short
        Dim INF As String
        Dim i, lenbf As Short
        Dim CMPREF, cpnref As String

        'エラー復帰処理
        On Error GoTo convert_exit

        ' Counts non-empty raw records; this is the record number quoted in error messages.
        Dim inf_of As Integer = 0

        ConvertData = 0
        ConvertErr = 0
        line_number = 0
        Dim tan As String = ""
        CMPREF = ""
        cpnref = ""

        Dim WRKINF, cmp As String

        'フォーマット固有のヘッダー（option）をセット
        Dim STRING_inf As String = "CADNES" & "," & "CSI EDA 5 netlist"
        ConvertOut.WriteLine(STRING_inf)
        ' Header scan: records before the first Net. or NET. line, such as Design.* and * comment
        ' lines, are discarded, and reaching the end of input here is a failure either way.
        Do While (True)
            STRING_inf = Inputs.GetRecode(errflg)
            If errflg <> 0 Then
                If line_number = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
                    Convert = False
                Else
                    MsgBox("Invalid CSI EDA 5 Format", , UpgradeUtility.ResourcesGetString(1562))
                    Convert = False
                End If
                Exit Function
            End If
            WRKINF = STRING_inf
            If (STRING_inf = "") Then GoTo CSIEDAnext1
            line_number = 1
            inf_of = inf_of + 1
            STRING_inf = NetDef.Tabsp(STRING_inf)
            If (STRING_inf = "") Then GoTo CSIEDAnext1

            If Not (Left(STRING_inf, 4) = "Net." Or Left(STRING_inf, 4) = "NET.") Then GoTo CSIEDAnext1
            ' The first node line has already been read, so control jumps straight to the parser
            ' instead of reading another record.
            GoTo CSIEDAnext3
CSIEDAnext1:
        Loop

' Main read loop; running out of input here is the normal end and returns True.
CSIEDAnext2:
        STRING_inf = Inputs.GetRecode(errflg)
        If errflg <> 0 Then Convert = True : Exit Function
        WRKINF = STRING_inf
        If (STRING_inf = "") Then GoTo CSIEDAnext2
        inf_of = inf_of + 1
        STRING_inf = NetDef.Tabsp(STRING_inf)

        If (STRING_inf = "") Then GoTo CSIEDAnext2

        ' Nothing after this marker line is read.
        If (Left(STRING_inf, 20) = "* Net Color Transfer") Then
            Convert = True
            Exit Function
        End If
        ' Lines not starting with Net. or NET., such as the asterisk separators, are skipped
        ' without an error.
        If Not (Left(STRING_inf, 4) = "Net." Or Left(STRING_inf, 4) = "NET.") Then GoTo CSIEDAnext2

CSIEDAnext3:
        lenbf = Len(STRING_inf)
        ' A line of four characters or fewer, e.g. "Net.", holds nothing after the prefix and is
        ' skipped silently.
        If (lenbf < 5) Then GoTo CSIEDAnext2
        STRING_inf = Right(STRING_inf, lenbf - 4)
        i = InStr(STRING_inf, ".")
        ' A missing dot, or a dot as the last character, leaves no signal or no remainder and is
        ' logged as a format error.
        If ((i < 1) Or (i = Len(STRING_inf))) Then GoTo CSIEDAerrcont
        ' Example: "Net.#S001.Node = C16.1" becomes "#S001.Node = C16.1", the dot is at 5, so
        ' cpnref is "#S001", and then "S001" once the leading # is dropped below.
        cpnref = Trim(Left(STRING_inf, i - 1))
        ' A lone "#" is kept as the signal name, because only names longer than one character lose
        ' the #.
        If (Len(cpnref) > 1) Then
            If (Left(cpnref, 1) = "#") Then
                cpnref = Trim(Right(cpnref, Len(cpnref) - 1))
            End If
        End If
        ' A signal name containing a space is logged, but the line is still converted.
        If (InStr(cpnref, " ") > 0) Then
            INF =
                UpgradeUtility.ResourcesGetString(8474) & " " & Str(inf_of) & "<-->" & WRKINF

            If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CSI EDA 5")
            If (ConvertErr = 0) Then ConvertEOut.WriteLine("")
            ConvertEOut.WriteLine(INF)
            ConvertErr = ConvertErr + 1
        End If
        ' Drops the signal and its dot, leaving e.g. "Node = C16.1"; the word before "=" is not
        ' checked.
        STRING_inf = Right(STRING_inf, Len(STRING_inf) - i)

        i = InStr(STRING_inf, "=")
        If ((i < 1) Or (i = Len(STRING_inf))) Then GoTo CSIEDAerrcont
        STRING_inf = Trim(Right(STRING_inf, Len(STRING_inf) - i))
        ' Splits at the first dot after "=", so "C16.1" gives ref "C16" and pin "1"; any further
        ' dots stay in the pin.
        i = InStr(STRING_inf, ".")
        If ((i < 1) Or (i = Len(STRING_inf))) Then GoTo CSIEDAerrcont
        CMPREF = Trim(Left(STRING_inf, i - 1))

        tan = Trim(Right(STRING_inf, Len(STRING_inf) - i))
        cmp = cpnref & " " & CMPREF & " " & tan
        ' The line is written before the checks below, so a ref or pin containing a space is still
        ' output and is also logged.
        ConvertOut.WriteLine(cmp)
        ConvertData = ConvertData + 1
        If (InStr(CMPREF, " ") > 0) Then
            STRING_inf = UpgradeUtility.ResourcesGetString(8475) & " " & Str(inf_of) & "<-->" & WRKINF &
                  vbCr & " REF= " & CMPREF
            GoTo CSIEDAerr
        End If
        If (InStr(tan, " ") > 0) Then
            STRING_inf = UpgradeUtility.ResourcesGetString(8476) & " " & Str(inf_of) & "<-->" & WRKINF &
                  vbCr & " REF = " & CMPREF & " PIN = (" & tan & ")"
            GoTo CSIEDAerr
        End If
        GoTo CSIEDAnext2


' CSIEDAerrcont builds the generic format message, CSIEDAerror appends the raw record, and
' CSIEDAerr writes and counts it; each label falls through to the next, and messages that already
' hold the raw record jump straight to CSIEDAerr.
CSIEDAerrcont:
        STRING_inf = UpgradeUtility.ResourcesGetString(11118) + " " + Str(inf_of)
CSIEDAerror:
        STRING_inf = STRING_inf + "<-->" + WRKINF
CSIEDAerr:
        If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
        If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "CSI EDA 5")
        If (ConvertErr = 0) Then ConvertEOut.WriteLine("")
        ConvertEOut.WriteLine(STRING_inf)
        ConvertErr = ConvertErr + 1
        GoTo CSIEDAnext2

' Any runtime error lands here; it resets the cursor, shows the error text and returns False.
convert_exit:
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        MsgBox(ErrorToString() & " <<Net input of CSI EDA 5 format>> ", , UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function

    ''' <summary>
    ''' Writes the entries in list order as Net.sig.Node = ref.pin lines, with an asterisk separator
    ''' each time the signal differs from the previous entry and once more at the end. Entries are
    ''' not sorted here, so a signal split across the list yields several groups. An empty list
    ''' makes data.Item(0) raise, and the handler then returns False.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo Putdata_exit_function


        ConvertOut.WriteLine("* CSIEDA5 Netlist5 Format")
        ConvertOut.WriteLine("* SCH : C:\xxxx\xxxxx.schfile")

        ConvertOut.WriteLine("Design.Version = 5.0")
        ConvertOut.WriteLine("Design.Date = " & VB6.Format(Today, "Long Date"))
        ' The time is written as the OLE Automation number of TimeOfDay, not as a clock string.
        ConvertOut.WriteLine("Design.Time = " & Str(TimeOfDay.ToOADate()))
        ConvertOut.WriteLine("Design.Unit = mil")

        ConvertOut.WriteLine("")

        ConvertOut.WriteLine("*********************************************")
        ConvertOut.WriteLine("* Net List")
        ConvertOut.WriteLine("*********************************************")

        Dim i As Integer
        Dim Out1 As String = ""
        ' The first signal seeds the comparison, so no separator is written before the first
        ' group.
        Dim tmp As String = Trim(data.Item(0).Sig)

        Dim sig As String, ref As String, pin As String

        For i = 0 To data.Count - 1
            sig = Trim(data.Item(i).Sig)
            If sig <> tmp Then
                tmp = sig
                Out1 = "**************************"
                ConvertOut.WriteLine(Out1)
            End If

            ref = Trim(data.Item(i).Ref)
            pin = Trim(data.Item(i).Tan)

            ' Signals are written as stored; Convert strips a leading #, so "#S001" read in comes
            ' back out as Net.S001.Node.
            Out1 = "Net." & sig & ".Node = " & ref & "." & pin
            ConvertOut.WriteLine(Out1)
        Next

        Out1 = "**************************"
        ConvertOut.WriteLine(Out1)

        PutDatas = True
        Exit Function

Putdata_exit_function:
        MsgBox(ErrorToString(), , "CSIEDA5 ERROR")
        PutDatas = False


    End Function

    ''' <summary>
    ''' Builds the help text for this format: a title, a template whose Japanese placeholders stand
    ''' for signal name, reference and pin number, and then an example with three nets.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)

        Dim Data As New List(Of String)

        Data.Add(Title())
        Data.Add("")
        Data.Add("")
        Data.Add(Space(10) & "* CSIEDA5 Netlist5 Format")
        Data.Add(Space(10) & "* SCH : C:\xxxx\xxxxx.schfile")

        Data.Add(Space(10) & "Design.Version = 5#")
        Data.Add(Space(10) & "Design.Date = 2005 / 7 / 5")
        Data.Add(Space(10) & "Design.Time = 16:26:46")
        Data.Add(Space(10) & "Design.Unit = mil")

        Data.Add("")

        ' The appended Japanese note says that lines starting with * are comment lines.
        Data.Add(Space(10) & "*********************************************　　先頭が*はコメント行になります。")
        Data.Add(Space(10) & "* Net List")
        Data.Add(Space(10) & "*********************************************")

        Data.Add(Space(10) & "Net.信号名.Node = 参照名.端子番号")
        Data.Add(Space(10) & "Net.信号名.Node = 参照名.端子番号")

        Data.Add("")
        Data.Add("")

        Data.Add(Space(10) & "* CSIEDA5 Netlist5 Format")
        Data.Add(Space(10) & "* SCH : C:\xxxx\xxxxx.schfile")

        Data.Add(Space(10) & "Design.Version = 5#")
        Data.Add(Space(10) & "Design.Date = 2005 / 7 / 5")
        Data.Add(Space(10) & "Design.Time = 16:26:46")
        Data.Add(Space(10) & "Design.Unit = mil")

        Data.Add("")

        Data.Add(Space(10) & "*********************************************")
        Data.Add(Space(10) & "* Net List")
        Data.Add(Space(10) & "*********************************************")

        Data.Add(Space(10) & "Net.#S001.Node = C16.1")
        Data.Add(Space(10) & "Net.#S001.Node = CN2.19")
        Data.Add(Space(10) & "Net.#S001.Node = CN1.19")

        Data.Add(Space(10) & "**************************")

        Data.Add(Space(10) & "Net.#S002.Node = RM2.7")
        Data.Add(Space(10) & "Net.#S002.Node = CN3.25")

        Data.Add(Space(10) & "**************************")

        Data.Add(Space(10) & "Net.#S003.Node = RM1.8")
        Data.Add(Space(10) & "Net.#S003.Node = C13.1")
        Data.Add(Space(10) & "Net.#S003.Node = CN2.13")

        Data.Add(Space(10) & "**************************")

        Data.Add("")
        Return Data
    End Function

End Class
