' Reads a net list in which a net name line is followed by pin lines of the form reference
' (comment)-pin, and writes one "net reference pin" line per pin to ConvertOut, logging malformed
' records to ConvertEOut. Convert moves through the input with labels and GoTo jumps. NEXT_READ
' expects a net name, and MORE_GET and MORE_0 read and parse pins. MoreFg records whether the
' previous line ended in ",", in which case the next line is another pin of the net kept in OutBf.
' PutDatas writes the same layout from a pin list, and Sample returns a help text with examples.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class Algorex
    Inherits _Format

    '*--------------------------------------------------------------------*
    '           入力書式：ALGOREXネットリストの入力処理
    '（GMREF.TXT）
    '*--------------------------------------------------------------------*

    ' 機能          : ネットリストファイル読み込み（ALGOREX用）
    Public Overrides Function Convert() As Boolean
        Dim RBF, Bf1 As String
        Dim RetC As Short
        Dim PntPos As Short
        Dim RefName As String
        Dim TanName As String
        Dim LineBf As String

        Dim RecCnt As Integer
        Dim OutBf As String
        On Error GoTo Err_Handler

        ' RecFg becomes 1 once any nonblank record is read, so the end-of-input message appears
        ' only for an input with no record at all.
        Dim RecFg As Short
        Dim MoreFg As Short

        Dim TopRBF As String

        OutBf = ""
        ConvertData = 0 : ConvertErr = 0
        RecFg = 0 : MoreFg = 0
        TopRBF = "CADNES,ALGOREX netlist"
        Call ConvertOut.WriteLine(TopRBF)
NEXT_READ:
        TopRBF = Inputs.GetRecode(RetC)
        ' A nonzero RetC from GetRecode ends the conversion. Bf1 keeps the raw record so that each
        ' error entry can quote it.
        If RetC Then
            If RecFg = 0 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        Bf1 = TopRBF
        If TopRBF = "" Then GoTo NEXT_READ
        RecFg = 1
        RecCnt = RecCnt + 1
        ' RecCnt, quoted in error entries, counts records that are nonblank before Tabsp, even
        ' when Tabsp leaves them blank.
        TopRBF = Tabsp(TopRBF)
        If TopRBF = "" Then GoTo NEXT_READ
        ' A line that follows one ending in "," is parsed as a pin of the current net, not as a
        ' new net name.
        If MoreFg Then GoTo MORE_0
        OutBf = ""
        PntPos = InStr(TopRBF, " ")
        ' A net name must be one token, and its first pin may follow on the same line. Otherwise,
        ' if it holds a space, the record is logged and OutBf stays
        ' empty, so the pins that follow are written with no net name.
        If PntPos < 1 Then
            OutBf = Trim(TopRBF)
        ElseIf InStr(TopRBF, "(") > PntPos Then
            OutBf = Trim(Left(TopRBF, PntPos - 1))
            TopRBF = Trim(Mid(TopRBF, PntPos + 1))
            GoTo MORE_0
        Else
            RBF = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(RecCnt) & "<-->" & Bf1
            ' The error file gets its header (input name, date and format) only before its first
            ' entry, while ConvertErr is still 0.
            If ConvertErr = 0 Then
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate()) 'from infileHeader
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "ALGOREX")
                Call ConvertEOut.WriteLine("")
            End If
            Call ConvertEOut.WriteLine(RBF)
            ConvertErr = ConvertErr + 1
        End If
MORE_GET:
        ' End of input while a pin is expected ends Convert without the message given at
        ' NEXT_READ.
        TopRBF = Inputs.GetRecode(RetC)
        If RetC Then Exit Function
        Bf1 = TopRBF
        If TopRBF = "" Then GoTo MORE_GET
        RecCnt = RecCnt + 1
        TopRBF = Tabsp(TopRBF)
        If TopRBF = "" Then GoTo MORE_GET
MORE_0:
        RefName = ""
        TanName = ""
        ' The reference is the trimmed text before the first "(", which must be neither the first
        ' nor the last character.
        PntPos = InStr(TopRBF, "(")
        If PntPos < 1 Then GoTo Name_Err
        If PntPos > 1 Then
            RefName = Trim(Left(TopRBF, PntPos - 1))
            If Len(TopRBF) = PntPos Then GoTo Name_Err
        Else
            GoTo Name_Err
        End If
        TopRBF = Right(TopRBF, Len(TopRBF) - PntPos)
        ' The pin follows the last "-", so a "-" inside the comment is harmless. "R2 (10K-V)-1"
        ' gives reference "R2" and pin "1".
        PntPos = InStrRev(TopRBF, "-")
        If PntPos < 1 Then GoTo Name_Err
        TopRBF = Right(TopRBF, Len(TopRBF) - PntPos)
        TopRBF = Trim(TopRBF)
        If TopRBF = "" Then GoTo Name_Err
        TopRBF = Trim(TopRBF)
        If TopRBF = "" Then GoTo Name_Err
        TanName = TopRBF
        ' A trailing "," is removed from the pin and kept in TopRBF as the sign that the next line
        ' continues this net. A pin that is only "," is an error.
        If Right(TanName, 1) = "," Then
            TanName = Left(TanName, Len(TanName) - 1)
            If TanName = "" Then GoTo Name_Err
            TopRBF = ","
        Else
            TopRBF = ""
        End If
        ' For example, "IC3 (NPN)-C1," under net S0001 writes "S0001 IC3 C1".
        LineBf = OutBf & " " & RefName & " " & TanName
        Call ConvertOut.WriteLine(LineBf)
        ConvertData = ConvertData + 1

        ' A space inside the reference or pin does not stop the line from being written. It is
        ' only logged and counted in ConvertErr.
        If InStr(RefName, " ") > 0 Then
            RBF = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(RecCnt) & "<-->" & Bf1 & vbCr & " REF= " & RefName
            If ConvertErr = 0 Then
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "ALGOREX")
            End If
            Call ConvertEOut.WriteLine(RBF)
            ConvertErr = ConvertErr + 1
        End If

        If InStr(TanName, " ") > 0 Then
            RBF = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(RecCnt) & "<-->" & Bf1 & vbCr & " REF = " & RefName & _
                  " PIN = (" & TanName & ")"
            If ConvertErr = 0 Then
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "ALGOREX")
            End If
            Call ConvertEOut.WriteLine(RBF)
            ConvertErr = ConvertErr + 1
        End If

        If TopRBF = "" Then
            MoreFg = 0
            GoTo NEXT_READ
        Else
            MoreFg = 1
            GoTo MORE_GET
        End If
' After a malformed pin, a trailing "," decides whether the next line is read as a pin or as a net name.
ERR_EXIT:
        TopRBF = TopRBF & "<-->" & Bf1
        If ConvertErr = 0 Then
            Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "ALGOREX")
        End If
        Call ConvertEOut.WriteLine(TopRBF)
        ConvertErr = ConvertErr + 1
        If Right(Trim(Tabsp(Bf1)), 1) <> "," Then
            MoreFg = 0
            GoTo NEXT_READ
        End If
        MoreFg = 1
        GoTo MORE_GET
Name_Err:
        ' Every pin parse failure comes here and then to ERR_EXIT. Nothing is written to
        ' ConvertOut for that pin.
        TopRBF = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(RecCnt)
        GoTo ERR_EXIT
Err_Handler:
        ' Any runtime error restores the default cursor, shows the error text and ends Convert
        ' with False.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        TopRBF = "Net input of ALGOREX format " & ErrorToString()
        MsgBox(TopRBF, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function
    Public Overrides Sub Initialize()
        ' Runs from the base class constructor, so FormatName is set before Name or Title can be
        ' called.
        FormatName = Common.UpgradeUtility.ResourcesGetString(1523)
        FormatIndex = 1
    End Sub
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        Dim Ref As String
        Dim Tan As String
        Dim Sig As String

        Dim SigOld As String
        Dim RefOld As String

        On Error GoTo Err_Handler

        ' Pins are grouped by consecutive equal Sig values, so the list must be ordered by net for
        ' each net to appear once. Each pin line waits in RefOld until the next pin shows whether
        ' it needs a trailing ",".
        RefOld = "" : SigOld = ""
        For Each p As Common.PINLIST In data
            Sig = Trim(p.Sig)
            Ref = Trim(p.Ref)
            Tan = Trim(p.Tan)
            If Sig <> SigOld Then
                If RefOld <> "" Then Call ConvertOut.WriteLine(RefOld)
                Call ConvertOut.WriteLine(Sig)
                SigOld = Sig : RefOld = ""
            End If
            If RefOld <> "" Then Call ConvertOut.WriteLine(RefOld & ",")
            ' The empty "( )" gives Convert its "(" and last "-". For pins R1-1 and R2-2 in S1 and
            ' C1-1 in S2, the lines are "S1", "R1 ( )-1,", "R2 ( )-2", "S2" and "C1 ( )-1", with
            ' each pin indented ten spaces.
            RefOld = Space(10) & Ref & " ( )-" & Tan
        Next
        ' Writes the last pin without a comma. On an empty list this writes one empty line.
        Call ConvertOut.WriteLine(RefOld)
        Exit Function
Err_Handler:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "ALGOREX エラ－")
        Exit Function
    End Function
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        ' The last example puts a net name and its first pin on one line, which Convert accepts
        ' when the "(" comes after the first space.
        Dim list As New System.Collections.Generic.List(Of String)
        list.Add(Title())
        list.Add("")
        list.Add("")
        list.Add((Space(10) & "信号名"))
        list.Add((Space(10) & "△△△△△△△△△参照名△（コメント）－端子番号，"))
        list.Add((Space(10) & "△△△△△△△△△参照名△（コメント）－端子番号"))
        list.Add((Space(10) & " "))
        list.Add((Space(10) & "全ての空白は有っても無くても、かまいません。"))
        list.Add((Space(10) & "最後に"", ""が有ると次のデ－タに継続するとみなします。"))
        list.Add((" "))
        list.Add((Space(10) & "S0001"))
        list.Add((Space(10) & "      IC3 (NPN)-C1,"))
        list.Add((Space(10) & "      R2 (10K-V)-1"))
        list.Add((Space(10) & "S0002"))
        list.Add((Space(10) & "      Q1 (NPN)-1,"))
        list.Add((Space(10) & "      R1(100)-2,"))
        list.Add((Space(10) & "      C1 (100) - 1"))
        list.Add((Space(10) & "S0003"))
        list.Add((Space(10) & "      U6(NPN)-21,"))
        list.Add((Space(10) & "      R7 (10K)-1"))
        list.Add((Space(10) & "S0004 U8 (NPN)-13,"))
        list.Add((Space(10) & "      R4 (100) - 2"))
        Return list
    End Function
End Class
