' Reads and writes the DK Sigma netlist, where each signal is a name followed by a bracketed,
' comma-separated list of reference-pin entries that may run over several lines. Convert reads
' records from Inputs one at a time and writes one "signal reference pin" line per entry to
' ConvertOut. Problem lines go to ConvertEOut, with a header written before the first one. The
' SignalEnd flag carries the current signal from one line to the next until a line ends with "]".
' PutDatas goes the other way, grouping consecutive PINLIST entries of one signal into bracketed
' lines wrapped near 70 characters.
Imports Common

Public Class DK
    Inherits _Format

    Overrides Function Convert() As Boolean
        Dim FETOP As Short
        Dim Signal As Short
        Dim GetSt, Outlin, OutLine, NowSig, ObjStr, NowStr, Refer1 As String
        Dim OrderRecode As Short
        Dim SignalEnd As Short
        ' ConvertData counts written entries and ConvertErr counts logged problems; Errline counts
        ' non-blank input lines so messages can name the line, and Outlin keeps the raw line so
        ' messages can quote it.
        Dim Errline As Integer
        Dim First As Short

        Const Header As String = "CADNES,DK Sigma netlist"

        On Error GoTo Errfile
        Errline = 0
        ConvertData = 0
        ConvertErr = 0
        Signal = 0
        SignalEnd = 0

        NowSig = ""
        NowStr = ""
        ObjStr = ""
        Refer1 = ""
        '信号名[参照名－端子番号，参照名－端子番号，参照名－端子番号，
        '      △△△，参照名－端子番号,参照名－端子番号,参照名－端子番号]
        ConvertOut.WriteLine(Header)
NextData:
        ' A nonzero OrderRecode from GetRecode ends the input; Signal is still 0 only when no
        ' non-blank line was read, and then a message box is shown before leaving.
        GetSt = Inputs.GetRecode(OrderRecode)
        If OrderRecode Then
            If Signal = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        Outlin = GetSt

        If GetSt = "" Then
            GoTo NextData
        End If
        Errline = Errline + 1
        Signal = 1
        ' Lines ending with "*" are counted for line numbering but otherwise skipped.
        If Microsoft.VisualBasic.Right(GetSt, 1) = "*" Then GoTo NextData '*
        GetSt = NetDef.Tabsp(GetSt)
        If GetSt = "" Then
            GoTo NextData
        End If

        ' First records whether this line closes its signal: 0 when it ends with "]", 1 when the
        ' list goes on to the next line.
        If Microsoft.VisualBasic.Right(GetSt, 1) = "]" Then
            First = 0
        Else
            First = 1
        End If

        ' Only one trailing "]" or "," is removed, so in the entry loop below the last entry runs
        ' to the end of the string.
        If Microsoft.VisualBasic.Right(GetSt, 1) = "]" Or Microsoft.VisualBasic.Right(GetSt, 1) = "," Then
            GetSt = Microsoft.VisualBasic.Left(GetSt, Len(GetSt) - 1)
            GetSt = Trim(GetSt)
        End If
' When the previous line left SignalEnd set, the signal-name step is skipped and this line's
' entries are added to NowSig.
getsig: '最初の時は信号名と部品名
        '最初以外は部品名
        If SignalEnd Then
        Else
getsig1:
            '４－１．信号名を取り出す
            FETOP = InStr(GetSt, "[")
            ' A "[" that is missing or in the first column has no signal name before it and is
            ' reported through errettail1.
            If FETOP <= 1 Then
                '
                '８－４．" [",信号名の失敗
                '
                GoTo errettail1
            End If
            '８－１．信号名の取り込み
            NowSig = Trim(Microsoft.VisualBasic.Left(GetSt, FETOP - 1))
            ' An empty name, or nothing after "[", is reported through errettail2.
            If NowSig = "" Or Len(GetSt) = FETOP Then
                GoTo errettail2
            End If
            ' A name containing a space is still used; the line is only logged as a warning.
            If InStr(NowSig, " ") > 0 Then
                OutLine = UpgradeUtility.ResourcesGetString(8474) + " " + Str(Errline) & "<-->" & Outlin
                ' The first message of a run also writes the error-file header with INFNAME and
                ' the date; later messages skip it because ConvertErr is already above zero.
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "DK SIGMA")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(OutLine)
                ConvertErr = ConvertErr + 1
            End If
            GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - FETOP)
            GetSt = Trim(GetSt) 'GetSt
        End If
SearchObjNo:
        NowStr = ""
        ObjStr = ""
        '１－１．参照名－端子番号を取り込む
        If Microsoft.VisualBasic.Left(GetSt, 1) = "," Then
            GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - 1)
        End If


        ' The reference is the text before the first "-", and the pin runs up to the next ",";
        ' e.g. "U104-2,U101-51" gives reference U104 and pin 2, leaving "U101-51" for the next
        ' pass.
        FETOP = InStr(GetSt, "-")
        If FETOP >= 1 Then
            '
            '８－２．図面上部品名の抜き出し
            '
            Refer1 = Trim(Microsoft.VisualBasic.Left(GetSt, FETOP - 1))
            If Refer1 = "" Then
                GoTo errettail2
            End If
            If Len(GetSt) = FETOP Then
                GoTo errettail2
            End If
            '端子名の作成
            GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - FETOP)
            GetSt = Trim(GetSt) 'GetSt

            FETOP = InStr(GetSt, ",")
            If FETOP < 1 Then
                ObjStr = Trim(GetSt)
                If ObjStr = "" Then
                    GoTo errettail2
                End If
                GetSt = ""
            Else
                ObjStr = Trim(Microsoft.VisualBasic.Left(GetSt, FETOP - 1))
                If ObjStr = "" Then
                    GoTo errettail2
                End If

                GetSt = Microsoft.VisualBasic.Right(GetSt, Len(GetSt) - FETOP)
                GetSt = Trim(GetSt) 'GetSt

            End If
            ' Each entry is written at once, e.g. "S1000 U104 2".
            NowStr = NowSig & " " & Refer1 & " " & ObjStr
            ConvertOut.WriteLine(NowStr)
            ConvertData = ConvertData + 1
            ' Spaces in the reference or pin are logged like the signal-name case, but the entry
            ' has already been written.
            If InStr(Refer1, " ") > 0 Then
                OutLine = UpgradeUtility.ResourcesGetString(8475) + " " + Str(Errline) & "<-->" & Outlin & Chr(13) + " REF= " & Refer1
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "DK SIGMA")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(OutLine)
                ConvertErr = ConvertErr + 1
            End If
            If InStr(ObjStr, " ") > 0 Then
                OutLine = UpgradeUtility.ResourcesGetString(8476) + " " + Str(Errline) & "<-->" & Outlin & Chr(13) + " REF = " & Refer1 & " PIN = (" & ObjStr & ")"
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "DK SIGMA")
                    ConvertEOut.WriteLine("")
                End If
                ConvertEOut.WriteLine(OutLine)
                ConvertErr = ConvertErr + 1
            End If


            ' SignalEnd = 1 makes the next line continue this signal; after a line that ended in
            ' "]" it is 0, so the next line must start with a new signal name. Error exits leave
            ' SignalEnd as it was.
            If GetSt = "" Then
                '"]"より後ろに要素文字列が有れば" Signal=1 続行
                '終わりなら
                '" Signal=1 SignalEnd=1
                '
                '１－３．]で終わっていたら信号名リストの連続を打ち切る
                '
                If First Then
                    SignalEnd = 1
                Else
                    SignalEnd = 0
                End If
            Else
                GoTo SearchObjNo

            End If
        Else
            '
            '８－３．参照名の取り出しに失敗した時
            '
            GoTo errettail2

        End If
        GoTo NextData
' errettail1 and errettail2 each set their message and meet at errettail3, which appends the raw
' line, logs it and reads on; entries already written from the same line are kept.
errettail1:
        OutLine = UpgradeUtility.ResourcesGetString(11117) + " " + Str(Errline)
errettail3:
        OutLine = OutLine + "<-->" & Outlin
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "DK SIGMA")
            ConvertEOut.WriteLine("")
        End If
        ConvertEOut.WriteLine(OutLine)
        ConvertErr = ConvertErr + 1
        GoTo NextData


errettail2:
        OutLine = UpgradeUtility.ResourcesGetString(11118) + " " + Str(Errline)
        GoTo errettail3


Errfile:
        ' Any runtime error ends the conversion after the cursor is reset and the error text is
        ' shown.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        OutLine = "Net input of DK SIGMA format: " & ErrorToString()
        MsgBox(OutLine, 0, UpgradeUtility.ResourcesGetString(1562))

    End Function

    Overrides Sub Initialize()
        FormatIndex = 21
    End Sub

    ''' <summary>
    ''' Entries are grouped only while consecutive items share a signal, so the list should arrive
    ''' ordered by signal; each change of signal closes the open line with "]" and opens "sig[".
    ''' </summary>
    Overrides Function PutDatas(data As List(Of PINLIST)) As Boolean
        On Error GoTo Errfile
        Dim nowSig As String = ""
        Dim nowStr As String = ""

        For i As Integer = 0 To data.Count - 1
            Dim sig As String = Trim(data(i).Sig)
            Dim refer As String = Trim(data(i).Ref)
            Dim pin As String = Trim(data(i).Tan)

            If sig <> nowSig Then
                nowSig = sig

                If nowStr <> "" Then
                    ConvertOut.WriteLine(nowStr & "]")
                End If
                nowStr = sig & "["
            End If

            Dim node As String = refer & "-" & pin

            ' Before a node would push the line past 70 characters, the line is written without a
            ' bracket and an eight-space continuation starts; e.g. a 66-character line plus
            ' "U116-53" (7) gives 73, so it wraps. A line that has just opened with "[" never
            ' wraps, so a node always follows the bracket.
            If Len(nowStr) + Len(node) > 70 And Microsoft.VisualBasic.Right(nowStr, 1) <> "[" Then
                ConvertOut.WriteLine(nowStr)
                nowStr = "        "
            End If
            ' A continuation line ends in a space, so its first node gets a leading comma, giving
            ' "        ,U109-15", which Convert reads back as a continuation.
            If Microsoft.VisualBasic.Right(nowStr, 1) <> "," And Microsoft.VisualBasic.Right(nowStr, 1) <> "[" Then
                nowStr = nowStr & "," & node
            Else
                nowStr = nowStr & node
            End If
        Next

        If nowStr <> "" Then
            ConvertOut.WriteLine(nowStr & "]")
        End If
        ' $NEND and $END close the file after the last signal.
        ConvertOut.WriteLine("$NEND")
        ConvertOut.WriteLine("$END")
        Exit Function

Errfile:
        MsgBox(ErrorToString(), , "DK-Σ エラ－")

    End Function

    ''' <summary>
    ''' Lines for the help display: the title, the layout, the spacing and continuation rules, and a
    ''' worked example.
    ''' </summary>
    Overrides Function Sample() As List(Of String)

        Dim data As New List(Of String)
        data.Add(Me.Title)
        data.Add("")
        data.Add("")
        data.Add(Space(10) & "信号名［参照名－端子番号，参照名－端子番号，参照名－端子番号")
        data.Add(Space(10) & "△△△，参照名－端子番号，参照名－端子番号，参照名－端子番号］")
        data.Add(" ")
        data.Add(Space(10) & "空白は１つ以上で、各区切り記号の前後に空白が有ってもかまいません。")
        data.Add(Space(10) & "最初に"", ""が有ると手前のデ－タの継続とみなします。")
        data.Add(Space(10) & "継続しない場合は最後に""］""を付けて下さい。")
        data.Add(" ")
        data.Add(Space(10) & "S1000[U104-2,U101-51,U105-18,RA107-10")
        data.Add(Space(10) & "     ,U109-15,U115-2,U116-53]")
        data.Add(Space(10) & "S1001[U104-3,U101-53,UU105-14,RA107-8")
        data.Add(Space(10) & "     ,U109-14,U115-4,U111-3,U116-50]")
        data.Add(Space(10) & "S1002[U104-4,U101-54,U105-13,RA107-7")
        data.Add(Space(10) & "     ,U109-18,UU115-5,U111-2,U116-51]")
        data.Add(Space(10) & "+VCC [U104-20,F103-1,F103-3,F102-1,F102-3,X101-3")
        data.Add(Space(10) & "     ,XD105-5,X101-8,U101-1]")


        Return data
    End Function

End Class
