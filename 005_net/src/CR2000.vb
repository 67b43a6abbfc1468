' Converts netlists between the CR2000 text layout and the shared pin list. PutDatas writes
' PINLIST entries as one padded signal line per run of entries with the same signal, and wraps
' long lines. Convert reads CR2000 records through GetRecode and writes one "signal ref pin" line
' per pin to ConvertOut. Bad records are logged to ConvertEOut, and reading goes on with the next
' record. Sample returns a text description of the layout with an example.
Imports Common
Imports Common.UpgradeUtility

Public Class CR2000
    Inherits _Format

    Public Overrides Sub Initialize()
        FormatName = "CR2000"
        FormatIndex = 14
    End Sub

    ''' <summary>
    ''' Entries that share a signal must be adjacent: a signal that appears again later starts a new
    ''' line. Returns False only through the error handler.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo Err_CONV

        Dim i As Integer
        Dim SNAME As String = ""
        Dim SE As String
        Dim RN As String
        Dim PN As String
        Dim TD As String = ""
        Dim LD As String
        Dim WC As Short

        ConvertOut.WriteLine("NET")

        Dim m As Integer

        ' m is never assigned, so it is zero and the loop starts at the first entry.
        For i = m To data.Count - 1
            SE = Trim(data(i).Sig)
            RN = Trim(data(i).Ref)
            PN = Trim(data(i).Tan)
            If SE <> SNAME Then
                SNAME = SE
                WC = 0 'カンマ有無設定用
                ' TD holds the line being built; it is written only when the signal changes, when
                ' the line wraps, or after the loop.
                If TD <> "" Then 'BUFFER書き出し
                    ConvertOut.WriteLine(TD)
                End If
                SE = " " & SE
                ' The leading space puts the name at column 2, and padding to 22 characters makes
                ' pins start at column 23. For example, "S0001" becomes " S0001" plus 16 spaces.
                ' Names of 21 or more characters are not padded; they get one space after them
                ' instead.
                If Len(SE) < 22 Then
                    TD = SE & Space(22 - Len(SE))
                Else
                    LD = SE & " 信号名が２０文字を越えています。処理を続行しますか？"
                    ' Answering No leaves the loop, but the buffered line and "$END" are still
                    ' written and True is returned.
                    If MsgBox(LD, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "エラ－") = MsgBoxResult.No Then Exit For
                    TD = SE & " "
                End If
            End If
            LD = RN & "-" & PN
            ' WC <> 0 keeps at least one pin on each line. For example, with TD at 66 characters
            ' and "IC5-13" as the next pin, 72 exceeds 70, so TD is flushed. The continuation line
            ' puts its comma at column 22.
            If Len(TD) + Len(LD) > 70 And WC <> 0 Then '1行の文字数が70字を越えない様に。
                ConvertOut.WriteLine(TD)
                TD = Space(21) & ","
                WC = 0
            End If
            If WC = 0 Then 'カンマ有無
                TD = TD & LD
            Else
                TD = TD & "," & LD
            End If
            WC = WC + 1 'カンマ有無設定用
        Next i

        ConvertOut.WriteLine(TD)
        ConvertOut.WriteLine("$END")
        Return True
' Reached from On Error; the error text is shown and the output is left partly written.
Err_CONV:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")
        Return False
    End Function

    ''' <summary>
    ''' Counts pins written in ConvertData and logged problems in ConvertErr. The error log header
    ''' is written only before the first logged problem.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ERR_NETIN
        Dim HSTR As String, LD As String
        Dim CPOS As Short, TCOUNT As Short
        Dim RCODE As Short
        Dim OREF As String = ""
        Dim PCODE As String
        Dim PPIN As String
        Dim RCount As Integer
        Dim buf As String
        Dim SigData As String


        ConvertData = 0
        ConvertErr = 0
        TCOUNT = 0
        LD = "CADNES,CR2000 netlist"
        ConvertOut.WriteLine(LD)
SG_NAM:
        LD = GetRecode(RCODE)
        If (RCODE <> 0) Then
            ' TCOUNT is still 0 only if no non-empty record came before the end, which adds an
            ' extra message.
            If (TCOUNT = 0) Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            End If
            MsgBox("Invalid CR2000 Format", MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Function
        End If
        SigData = LD
        If LD = "" Then GoTo SG_NAM
        TCOUNT = 1
        RCount += 1  'Ver13.08
        ' Records before the first line whose trimmed text is "NET" are skipped.
        If (Trim(LD) <> "NET") Then GoTo SG_NAM
        LD = Tabsp(LD)
        If LD = "" Then GoTo SG_NAM
REF_NAM:
        LD = GetRecode(RCODE)
        If (RCODE <> 0) Then Exit Function
        SigData = LD
        If LD = "" Then GoTo REF_NAM
        RCount += 1  'Ver13.08
        LD = Tabsp(LD)
        ' A line starting with "$" ends the conversion; a line starting with "*" is skipped.
        If (Left(LD, 1) = "$" Or Left(LD, 4) = "$END") Then Exit Function
        If (Left(LD, 1) = "*") Then GoTo REF_NAM
        If (LD = "") Then GoTo REF_NAM
        ' A line with a leading comma continues the previous signal, so OREF keeps the name from
        ' the earlier line.
        If (Left(LD, 1) = ",") Then
            LD = Right(LD, Len(LD) - 1)
            LD = Trim(LD)
        Else

            CPOS = InStr(LD, " ")
            If (CPOS < 1) Then
                GoTo MESERR
            End If
            If (CPOS <= 1) Then
                GoTo MESERR
            End If
            OREF = Trim(Left(LD, CPOS - 1))
            ' Len(LD) = CPOS means the space is the last character and no pins follow.
            If OREF = "" Or Len(LD) = CPOS Then GoTo CM_ERR
            If (InStr(OREF, " ") > 0) Then
                buf = ResourcesGetString(8474) & " " & Str(RCount) & "<-->" & SigData '  "参照名にアキがあります。＝";
                If ConvertErr = 0 Then
                    Me.ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR2000")
                    Me.ConvertEOut.WriteLine("")
                End If
                Me.ConvertEOut.WriteLine(buf)
                ConvertErr += 1
            End If
            ' For example, if LD is "S0001 IC6-15,CN2-2", OREF becomes "S0001" and LD becomes
            ' "IC6-15,CN2-2". The loop below then writes "S0001 IC6 15" and "S0001 CN2 2".
            LD = Right(LD, Len(LD) - CPOS)
            LD = Trim(LD)
        End If
PNEXT_OUT:
        Do
            If (Len(LD) > 1) Then
                If (Left(LD, 1) = ",") Then
                    LD = Right(LD, Len(LD) - 1)
                    LD = Trim(LD)
                End If
            End If
            ' Each pass takes one "ref-pin" pair up to the next comma. Spaces around "-" are
            ' trimmed away.
            CPOS = InStr(LD, "-")
            If (CPOS < 1) Then
                GoTo CM_ERR
            End If
            If (CPOS <= 1) Then
                GoTo CM_ERR
            End If
            PCODE = Trim(Left(LD, CPOS - 1))
            If (Len(LD) = CPOS) Then GoTo CM_ERR
            LD = Right(LD, Len(LD) - CPOS)
            LD = Trim(LD)
            CPOS = InStr(LD, ",")
            If (CPOS < 1) Then
                PPIN = Trim(LD)
                If PPIN = "" Then GoTo CM_ERR
                LD = ""
            Else

                PPIN = Trim(Left(LD, CPOS - 1))
                If PPIN = "" Then GoTo CM_ERR
                LD = Right(LD, Len(LD) - CPOS)
                LD = Trim(LD)
            End If
            HSTR = OREF & " " & PCODE & " " & PPIN

            ' The line is written before the space checks, so a ref or pin that contains a space
            ' is both output and logged.
            Me.ConvertOut.WriteLine(HSTR)
            ConvertData += 1
            If (InStr(PCODE, " ") > 0) Then
                buf = ResourcesGetString(8475) & " " & Str(RCount) & "<-->" & SigData & vbCr & " REF= " & PCODE '  "部品種に？？か？";
                If ConvertErr = 0 Then
                    Me.ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR2000")
                    Me.ConvertEOut.WriteLine("")
                End If
                Me.ConvertEOut.WriteLine(buf)
                ConvertErr += 1
            End If
            If (InStr(PPIN, " ") > 0) Then
                buf = ResourcesGetString(8476) & " " & Str(RCount) & "<-->" & SigData & vbCr & " REF = " & PCODE & " PIN = (" & PPIN & ")" '  "部品ピンにアキ";
                If ConvertErr = 0 Then
                    Me.ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR2000")
                    Me.ConvertEOut.WriteLine("")
                End If
                Me.ConvertEOut.WriteLine(buf)
                ConvertErr += 1
            End If
        Loop While (LD <> "")
        GoTo REF_NAM
MESERR:
        ' RCount is the number of non-empty records read so far. It is logged with the raw text of
        ' the record so the bad line can be found.
        LD = ResourcesGetString(11117) & " " & Str(RCount)
ERR_OUT:
        LD = LD & "<-->" & SigData
        If (ConvertErr = 0) Then
            Me.ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR2000")
            Me.ConvertEOut.WriteLine("")
        End If
        Me.ConvertEOut.WriteLine(LD)
        ConvertErr += 1
        ' The rest of the bad record is dropped, but pins already written from it stay in
        ' ConvertOut.
        GoTo REF_NAM
CM_ERR:
        LD = ResourcesGetString(11118) & " " & Str(RCount)
        GoTo ERR_OUT
Exit Function
ERR_NETIN:
        ' Restores the default cursor before showing the runtime error.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        LD = "Net input for CR2000 format: " & ErrorToString()
        MsgBox(LD, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Exit Function
    End Function


    ''' <summary>
    ''' Describes the layout: signal name from column 2, pins from column 23, a comma at column 22
    ''' on continuation lines, and "$END" at the close.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim lines As New List(Of String)

        lines.Add(Title)
        lines.Add("")
        lines.Add("")
        lines.Add(Space(10) & "ＮＥＴ")
        lines.Add(Space(10) & "  2ｶﾗﾑ目        23ｶﾗﾑ目")
        lines.Add(Space(10) & "  ↓        ↓")
        lines.Add(Space(10) & "△信号名△△△△△参照名－端子番号，参照名－端子番号")
        lines.Add(Space(10) & "△△△△△△△△，参照名－端子番号，参照名－端子番号")
        lines.Add(Space(10) & "                ↑")
        lines.Add(Space(10) & "＄ＥＮＤ       22ｶﾗﾑ目")
        lines.Add(Space(10) & "信号名は2ｶﾗﾑ目から始まり23ｶﾗﾑ目以降より参照名が始まります。")
        lines.Add(Space(10) & "継続する場合は22ｶﾗﾑ目に"",""を入れます。")
        lines.Add(Space(10) & "区切り記号""-""の前後に空白が入ってもかまいません。")

        ' Example lines follow the description; the VCC entry continues on a comma line.
        lines.Add(" ")
        lines.Add(Space(10) & "NET")
        lines.Add(Space(10) & " S0001        IC6-15,CN2-2")
        lines.Add(Space(10) & " S0002        UC6-2 ,CN2-3")
        lines.Add(Space(10) & " S0004        IC7-12,CN2-11")
        lines.Add(Space(10) & " VCC          IC5-1,IC5-13,ICB5-1,IC63-3,IC63-11,ICD5-3,ICD5-11")
        lines.Add(Space(10) & "             ,ICF5-2,ICG5-5,ICH4-9")
        lines.Add(Space(10) & " S0015        IC1-17,ICB1-17,ICC1-5")
        lines.Add(Space(10) & "$END")
        Return lines

    End Function


End Class
