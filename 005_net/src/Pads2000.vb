' Converts a PADS 2000-MILS netlist read through Inputs into CADNES lines of the form "signal ref
' pin" on ConvertOut, and PutDatas writes PADS 2000-MILS text from a pin list. Convert skips every
' record up to the *NET* record. It then keeps a current signal name from each *SIGNAL* record and
' writes one output line per REF.PIN token until *END* or *MISC*. Bad records are logged to
' ConvertEOut under a header that is written only before the first error, and they are counted in
' ConvertErr. The rest of a bad record is dropped. Sample supplies display text that describes the
' format.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class Pads2000
    Inherits net._Format

    Public Overrides Function Convert() As Boolean
        '   Structure Pads 2000-MILS Netlist     
        On Error GoTo ErrorHandler
        '
        ' 変数の定義
        Dim RecordCount As Integer, DataCount As Integer, ErrCount As Short
        ' SignalFlag is only ever set to 0 in this method, so the Select below always shows the
        ' format message.
        Dim SignalFlag As Short
        Dim CompCount, PinCount, BusFlag As Short
        Dim RefName As String, PinNo As String, Signal As String, PinData As String
        Dim Recs, Rec As String
        '
        RecordCount = 0
        ' ConvertData counts written pin lines and ConvertErr counts logged errors; ConvertErr = 0
        ' also gates the one-time error header.
        ConvertData = 0
        ConvertErr = 0
        SignalFlag = 0
        BusFlag = 0
        '
        ' ヘッダー skip
        Recs = "CADNES,PADS 2000-MILS netlist"
        ConvertOut.WriteLine(Recs)
        '
        Signal = ""
        '
        ' バスデータのskip
        Do
            ' A nonzero ErrCount from GetRecode before *NET* is reached means the file has no net
            ' section, so the format message is shown and Convert returns False.
            Recs = Inputs.GetRecode(ErrCount)
            If ErrCount Then
                Select Case SignalFlag
                    Case 0
                        MsgBox("Invalid PADS2000 format", , "Error")
                End Select
                Convert = False
                Exit Function
            End If
            '
            Rec = Recs
            '
            If Recs = "" Then GoTo NextLoop1
            '
            RecordCount = RecordCount + 1
            Recs = NetDef.Tabsp(Recs)
            If Recs = "" Then GoTo NextLoop1
            '
            If Left(Recs, 5) = "*NET*" Then Exit Do
NextLoop1:
        Loop
' Main loop after *NET*: each pass reads one record, and every branch below returns here by GoTo
' until an end marker or the end of input.
AddLoop2:
        Recs = Inputs.GetRecode(ErrCount)
        ' End of input here exits with Convert left at its default False; only the end markers
        ' below set it to True.
        If ErrCount Then Exit Function
        Rec = Recs
        '
        If Recs = "" Then GoTo AddLoop2
        RecordCount = RecordCount + 1
        Recs = NetDef.Tabsp(Recs)
        If Recs = "" Then GoTo AddLoop2
        '
        If Left(Recs, 5) = "*END*" Or _
           Left(Recs, 5) = "*End*" Or _
           Left(Recs, 5) = "*end*" Or _
           Left(Recs, 6) = "*MISC*" Then Convert = True : Exit Function
        '
        ' Signalの判断
        If Left(Recs, 8) = "*SIGNAL*" Then
            ' "*SIGNAL* " plus at least one character is needed, so a record shorter than 10
            ' characters is a signal error.
            If Len(Recs) < 10 Then GoTo MSignalError
            '
            Recs = Right(Recs, Len(Recs) - 9)
            Recs = Trim(Recs)
            If Recs = "" Then GoTo MSignalError
            Signal = Recs
            PinCount = InStr(Signal, " ")
            If PinCount > 0 Then Signal = Left(Signal, PinCount - 1)
            GoTo AddLoop2
        End If
        '
        ' データ処理
        Do
            RefName = "" : PinNo = ""
            PinCount = InStr(Recs, ".")
            ' A dot at position 1, or no dot at all, is a pin error.
            If PinCount > 1 Then
                ' データ分析
                RefName = Trim(Left(Recs, PinCount - 1))
                ' A dot as the last character, as in "U1.", leaves no pin number.
                If Len(Recs) = PinCount Then
                    Recs = Common.UpgradeUtility.ResourcesGetString(5444) & " REF= " & RefName & vbCr & Str(RecordCount)
                    GoTo MErrorWrite
                End If
                Recs = Right(Recs, Len(Recs) - PinCount)
                Recs = Trim(Recs)
                If Recs = "" Then GoTo MPinError
                PinCount = InStr(Recs, " ")
                ' This is the last token on the record; a second dot in it, as in "1.2", is a pin
                ' error.
                If PinCount < 1 Then
                    If InStr(Recs, ".") > 0 Then GoTo MPinError
                    PinNo = Recs : Recs = ""
                Else
                    PinNo = Left(Recs, PinCount - 1)
                    If Len(Recs) = PinCount OrElse InStr(PinNo, ".") > 0 Then GoTo MPinError
                    Recs = Right(Recs, Len(Recs) - PinCount)
                    Recs = Trim(Recs)
                End If
                ' Data出力
                PinData = Signal & " " & RefName & " " & PinNo
                ConvertOut.WriteLine(PinData)
                ConvertData = ConvertData + 1
                ' Error判断
                If InStr(RefName, " ") > 0 Then
                    PinData = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(RecordCount) & "<-->" & Rec & vbCr & " REF= " & RefName
                    If ConvertErr = 0 Then ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate) : ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "PADS 2000") : ConvertEOut.WriteLine(" ")
                    ConvertEOut.WriteLine(PinData)
                    ConvertErr = ConvertErr + 1
                End If
                If InStr(PinNo, " ") > 0 Then
                    PinData = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(RecordCount) & "<-->" & Rec & vbCr & " REF = " & RefName & " PIN = (" & PinNo & ")"
                    If ConvertErr = 0 Then ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate) : ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "PADS 2000") : ConvertEOut.WriteLine(" ")
                    ConvertEOut.WriteLine(PinData)
                    ConvertErr = ConvertErr + 1
                End If
            Else
                GoTo MPinError
            End If
        Loop Until Recs = ""
        GoTo AddLoop2
' Each error path builds its message in Recs, and MErrorWrite then appends the raw record and logs
' it. The jump back to AddLoop2 drops any tokens left on that record, while pins already written
' from it stay in the output.
MSignalError:
        Recs = (Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(RecordCount))
MErrorWrite:
        Recs = Recs & "<-->" & Rec
        ' The header block with the input name, date and format name is written only before the
        ' first error.
        If ConvertErr = 0 Then ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate) : ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "PADS 2000") : ConvertEOut.WriteLine(" ")
        ConvertEOut.WriteLine(Recs)
        ConvertErr = ConvertErr + 1
        GoTo AddLoop2
MPinError:
        Recs = (Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(RecordCount))
        GoTo MErrorWrite

        Exit Function
ErrorHandler:
        ' Any runtime error restores the cursor, shows the error text and returns False.
        Cursor.Current = Cursors.Default
        Recs = ("Net input of PADS2000-MILS format " & ErrorToString())
        MsgBox(Recs, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function

    Public Overrides Sub Initialize()
        Me.FormatName = Common.UpgradeUtility.ResourcesGetString(2255)
        Me.FormatIndex = 30
    End Sub
    ''' <summary>
    ''' Writes the header, *PART* and *NET* records, then a *SIGNAL* record each time the trimmed
    ''' Sig differs from the previous row. Rows are therefore expected to be grouped by signal; a
    ''' signal that reappears after another one gets a second *SIGNAL* block.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        '   Structure Pads 2000-MILS Netlist     
        On Error GoTo ErrorHandler

        Dim sf As String
        ' Answering Yes appends " 13" to every *SIGNAL* record; No leaves the name unchanged.
        If MsgBox("信号名の後に番号を出力しますか？", MsgBoxStyle.YesNo, "確　認") = MsgBoxResult.Yes Then
            sf = " 13"
        Else
            sf = ""
        End If
        Dim i As Integer
        Dim Ref As String

        ' 変数の定義
        Dim SignalName As String = ""
        Dim CompCount, PinCount As Short
        Dim Reference As String = ""
        Dim PinNo, Rec As String

        Rec = "*PADS2000-MILS* ネットリスト ファイル"
        ConvertOut.WriteLine(Rec)
        Rec = "*REMARK* " & NetDef.SetDate
        ConvertOut.WriteLine(Rec)
        ConvertOut.WriteLine("*REMARK* ALL SHEETS")
        ConvertOut.WriteLine(" ")
        ConvertOut.WriteLine("*PART*")
        ConvertOut.WriteLine("*NET*")
        For i = 0 To data.Count - 1
            PinNo = Trim(data(i).Sig)
            If PinNo <> SignalName Then
                ' Flushes the pins still pending for the previous signal before the new signal
                ' starts.
                If Reference <> "" Then
                    ConvertOut.WriteLine(Reference)
                End If
                SignalName = PinNo : Reference = "*SIGNAL* " & SignalName & sf
                ConvertOut.WriteLine(Reference)
                Reference = ""
                CompCount = 0
            End If
            Ref = Trim(data(i).Ref) ' Refname
            PinNo = Trim(data(i).Tan) ' Pinno
            Rec = Ref & "." & PinNo
            ' A line holds at most four REF.PIN tokens. The fifth pin makes CompCount 5, which
            ' writes the four pending tokens and restarts the count at 1 with that pin, so six
            ' pins on one signal give a line of four and then a line of two.
            CompCount = CompCount + 1
            If CompCount = 5 Then
                ConvertOut.WriteLine(Reference)
                Reference = ""
                CompCount = 1
            End If
            If Reference <> "" Then Reference = Reference & " "
            Reference = Reference & Rec
        Next
        ' Writes the pins of the last signal before *END*.
        If Reference <> "" Then
            ConvertOut.WriteLine(Reference)
        End If

        ConvertOut.WriteLine("*END*")

        Exit Function
ErrorHandler:
        ' A runtime error shows a message, and the function result stays False.
        MsgBox("PADS2000-MILSフォーマット： " & ErrorToString, MsgBoxStyle.OkOnly, "エラ－")
    End Function

    ''' <summary>
    ''' Returns display lines only: the title, an annotated outline of the format and an example
    ''' file; nothing here is parsed.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim lst As New List(Of String)
        lst.Add(Me.Title)
        lst.Add("")
        lst.Add("")
        lst.Add(Space(10) & "*PADS2000-MILS* ネットリスト ファイル")
        lst.Add(Space(10) & "*REMARK* C:\CADNES\ABC.sch   コメント行")
        lst.Add(Space(10) & "*REMARK* ALL SHEETS          コメント行")
        lst.Add(" ")
        lst.Add(Space(10) & "*PART*       ｱｲﾃﾑ       部品表で以下ネットデータまで無視されます")
        lst.Add(Space(10) & "*    部品情報*")
        lst.Add(Space(10) & "*        ・*")
        lst.Add(Space(10) & "*        ・*")
        lst.Add(Space(10) & "*NET*                   必ず必要です")
        lst.Add(Space(10) & "*SIGNAL*△信号名△番号")
        lst.Add(Space(10) & "参照名.端子番号△参照名.端子番号△参照名.端子番号△参照名.端子番号△参照名.端子番号")
        lst.Add(Space(10) & "参照名.端子番号△参照名.端子番号")
        lst.Add(Space(10) & "*END*                   ｱｽｷｰﾌｧｲﾙの終わり")
        lst.Add(Space(10) & " ")
        lst.Add(Space(10) & " ")
        lst.Add(Space(10) & " ")
        lst.Add(Space(10) & "*PADS2000-MILS* ネットリスト ファイル")
        lst.Add(Space(10) & "*REMARK* C:\CADNES\ABC.sch")
        lst.Add(Space(10) & "*REMARK* ALL SHEETS")
        lst.Add(Space(10) & "*PART*       ｱｲﾃﾑ")
        lst.Add(Space(10) & "TP9       LC-3-S@LC-3")
        lst.Add(Space(10) & "TA1       OT-009-M4@OT-009")
        lst.Add(Space(10) & "TA2       OT-009-M4@OT-009")
        lst.Add(Space(10) & "Q2        2SK2987@TO3P")
        lst.Add(Space(10) & "*NET*")
        lst.Add(Space(10) & "*SIGNAL* $$$1951 1")
        lst.Add(Space(10) & "R52.2 U12.2 R57.1 R133.1 R133.2")
        lst.Add(Space(10) & "R56 0.1")
        lst.Add(Space(10) & "*SIGNAL* +-I 13")
        lst.Add(Space(10) & "R38.2 U10.3 R129.1 U23.1 R39.2")
        lst.Add(Space(10) & "R40.2 R41.2 U18.3 U19.3")
        lst.Add(Space(10) & "*SIGNAL* $$$683 13")
        lst.Add(Space(10) & "U7.7 R18.1 C61.1 R2.2 TP5.1")
        lst.Add(Space(10) & "*SIGNAL* $$$8020 13")
        lst.Add(Space(10) & "R45.3 U10.5")
        lst.Add(Space(10) & "*SIGNAL* $$$8021 13")
        lst.Add(Space(10) & "R45.1 U10.1")
        lst.Add(Space(10) & "*SIGNAL* +5V 50")
        lst.Add(Space(10) & "C12.1 D3.K D2.K U13.3 U4.+VS")
        lst.Add(Space(10) & "C4.1 U3.+VS C3.1 U2.+VS C2.1")
        lst.Add(Space(10) & "U1.+VS C1.1 C31.2 U6.8 U12.8")
        lst.Add(Space(10) & "U15.7 U16.8 U17.8 U18.7 U19.7")
        lst.Add(Space(10) & "C56 0.1")
        lst.Add(Space(10) & "*SIGNAL* $$$162 13")
        lst.Add(Space(10) & "Q1.G R2.1")
        lst.Add(Space(10) & "*END*")
        Return lst
    End Function

End Class
