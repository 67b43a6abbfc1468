' Two netlist formats, TANGO and UNKNOW 10, are subclasses of net._Format that override the same
' four members. Initialize names the format and sets its index. Convert reads source records one
' at a time through GetRecode and writes one "signal reference pin" line per pin to ConvertOut.
' PutDatas writes a list of PINLIST entries back out in the format's own layout, and Sample
' returns display lines that describe that layout. Convert logs bad records to ConvertEOut,
' writing a header with INFNAME and SetDate before the first one, counts them in ConvertErr, and
' counts written pins in ConvertData.
Imports Common
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class Tango
    Inherits net._Format
    Public Overrides Sub Initialize()
        Me.FormatName = UpgradeUtility.ResourcesGetString(8981)
        Me.FormatIndex = 54
    End Sub
    ''' <summary>
    ''' Parses a netlist made of "(" blocks. Every line before a line that is exactly "(" is
    ''' skipped, so the "[ ]" component blocks are ignored. The next non-empty line is the signal
    ''' name, and each later line up to ")" is a "reference,pin" pair. END_DATA counts every record
    ''' read, blank ones included, and is the number quoted in error messages.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrEnd
        ConvertData = 0 : ConvertErr = 0
        Dim COMPFLG As Int16
        Dim COMPCNT As Int16, I As Int16
        Dim net1ds As String, netpin As String
        Dim END_DATA As Integer, putds As String
        Dim KEY1 As String = "CADNES,TANGO netlist"
        COMPFLG = 0
        Dim BU, REF2, NetName As String
        END_DATA = 0
        ConvertOut.WriteLine(KEY1)
10:
        putds = GetRecode(COMPCNT)
        ' A non-zero COMPCNT from GetRecode ends the run; if no record was read before it (COMPFLG
        ' still 0), a message box is shown first.
        If COMPCNT <> 0 Then
            If COMPFLG = 0 Then
                VB.MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        END_DATA = END_DATA + 1
        COMPFLG = 1
        putds = Tabsp(putds)
        ' Only a line equal to "(" starts a net; any other line, component data included, is
        ' discarded.
        If putds = "" Or putds <> "(" Then GoTo 10
20:
        putds = GetRecode(COMPCNT)
        If COMPCNT <> 0 Then
            Exit Function
        End If
        END_DATA = END_DATA + 1
        putds = Tabsp(putds)
        If putds = "" Then GoTo 20
        NetName = putds
        ' BU keeps the signal name for every pin line of this net, while NetName is overwritten
        ' with each pin record for use in error messages.
        BU = putds
        ' A signal name containing a space is logged but still used, so its output lines hold more
        ' than three fields.
        If InStr(BU, " ") > 0 Then
            Dim ErrStr As String
            ErrStr = UpgradeUtility.ResourcesGetString(8474) & " " & Str(END_DATA) & "<-->" & NetName
            ' The error header is written only before the first error of the run, while ConvertErr
            ' is still zero.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "TANGO")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(ErrStr)
            ConvertErr = ConvertErr + 1
        End If
22:
        putds = GetRecode(COMPCNT)
        If COMPCNT <> 0 Then
            Exit Function
        End If
        END_DATA = END_DATA + 1
        putds = Tabsp(putds)
        If putds = "" Then GoTo 22
        ' ")" closes the net and returns to scanning for the next "(".
        If putds = ")" Then
            GoTo 10
        End If
        NetName = putds
        REF2 = ""
        netpin = ""
        I = InStr(putds, ",")
        If I > 1 Then
            REF2 = Trim(Left(putds, I - 1))
            If Len(putds) = I Then
                GoTo 30
            Else
                Dim WORK As String
                WORK = Right(putds, Len(putds) - I)
                putds = Trim(WORK)
                ' Only the text up to the first space after the comma is kept as the pin, so "U07
                ' ,41 x" yields pin "41".
                I = InStr(putds, " ")
                If I > 0 Then
                    putds = Trim(Left(putds, I - 1))
                End If
                netpin = Trim(putds)
                net1ds = BU & " " & REF2 & " " & netpin
                ConvertOut.WriteLine(net1ds)
                ConvertData = ConvertData + 1
                ' A reference containing a space is logged after its line has already been
                ' written.
                If InStr(REF2, " ") > 0 Then
                    Dim ErrStr As String
                    ErrStr = UpgradeUtility.ResourcesGetString(8475) & " " & Str(END_DATA) & "<-->" & NetName & vbCr & " REF= " & REF2
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "TANGO")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(ErrStr)
                    ConvertErr = ConvertErr + 1
                End If
                If InStr(netpin, " ") > 0 Then
                    Dim ErrStr As String
                    ErrStr = UpgradeUtility.ResourcesGetString(8476) & " " & Str(END_DATA) & "<-->" & NetName & vbCr & " REF = " & REF2 & " PIN = (" & netpin & ")"
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "TANGO")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(ErrStr)
                    ConvertErr = ConvertErr + 1
                End If
                ' A pin containing "-" is logged with the same message number used for a spaced
                ' signal name; its line is still written.
                If InStr(netpin, "-") > 0 Then
                    Dim ErrStr As String
                    ErrStr = UpgradeUtility.ResourcesGetString(8474) & " " & Str(END_DATA) & "<-->" & NetName & vbCr & " REF = " & REF2 & " PIN = (" & netpin & ")"
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "TANGO")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(ErrStr)
                    ConvertErr = ConvertErr + 1
                End If
                GoTo 22
            End If
        End If
30:
        ' Error path for a malformed pin line: the message quotes the record count and, through
        ' 40, the raw record held in NetName, then reading resumes at 22 inside the same net.
        putds = UpgradeUtility.ResourcesGetString(11118) & " " & Str(END_DATA)
        GoTo 40
40:
        putds = putds & "<->" & NetName
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "TANGO")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(putds)
        ConvertErr = ConvertErr + 1
        GoTo 22
' Any runtime error ends the conversion: the cursor is set back to the default and the error text
' is shown.
ErrEnd:
        Cursor.Current = Cursors.Default
        putds = "Net input of TANGO format " & ErrorToString()
        VB.MsgBox(putds, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function
    ''' <summary>
    ''' Writes entries as TANGO net blocks and starts a new "(" block whenever the trimmed Sig
    ''' differs from the previous entry's, so a signal's pins must be adjacent or the signal appears
    ''' in two blocks. Example: (S1,U1,3), (S1,R2,1), (S2,C1,2) give "(", "S1", "U1,3", "R2,1", ")",
    ''' "(", "S2", "C1,2", ")". On a runtime error a message box is shown and the function returns
    ''' False.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo PutData_Error
        Dim RefWork As String = ""
        Dim OutWork As String = ""

        Dim i As Integer
        Dim Sig As String
        Dim Ref As String
        Dim Tan As String

        For i = 0 To data.Count - 1
            With data(i)
                Sig = Trim(.Sig)
                Ref = Trim(.Ref)
                Tan = Trim(.Tan)
            End With

            If Sig <> RefWork Then
                ' OutWork is empty only before the first block, so ")" closes a previous block and
                ' is not written ahead of the first one.
                If OutWork <> "" Then ConvertOut.WriteLine(")")
                ConvertOut.WriteLine("(")
                OutWork = Sig
                ConvertOut.WriteLine(OutWork)
                RefWork = Sig
            End If

            OutWork = Ref & "," & Tan
            ConvertOut.WriteLine(OutWork)
        Next
        ' Closes the last block; with empty data nothing at all is written.
        If OutWork <> "" Then ConvertOut.WriteLine(")")
        PutDatas = True
        Exit Function
PutData_Error:
        VB.MsgBox(ErrorToString(), , "TANGO フォーマット出力エラ－")
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the title and a Japanese description of the layout: component blocks in square
    ''' brackets with reference and part data, then net blocks in parentheses holding a signal name
    ''' and "reference , pin" lines. Notes follow saying that spacing is free, that the comma is
    ''' required and that part data is ignored, then a worked example.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim Ret As New List(Of String)
        Ret.Add(Title())
        Ret.Add("")
        Ret.Add("")
        Ret.Add(Space(10) + "［")
        Ret.Add(Space(10) + "参照名")
        Ret.Add(Space(10) + "部品情報")
        Ret.Add(Space(10) + "］")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + "［")
        Ret.Add(Space(10) + "参照名")
        Ret.Add(Space(10) + "部品情報")
        Ret.Add(Space(10) + "］")
        Ret.Add(Space(10) + "(")
        Ret.Add(Space(10) + "信号名")
        Ret.Add(Space(10) + "参照名△,△端子番号")
        Ret.Add(Space(10) + "参照名△,△端子番号")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + ")")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + "(")
        Ret.Add(Space(10) + "信号名")
        Ret.Add(Space(10) + "参照名△,△端子番号")
        Ret.Add(Space(10) + "参照名△,△端子番号")
        Ret.Add(Space(10) + "    ・")
        Ret.Add(Space(10) + " ")
        Ret.Add(Space(10) + "空白又はタブコードは無くても、２つ以上有ってもかまいません。")
        Ret.Add(Space(10) + "参照名、端子番号はカンマ' , 'で区切られていなければなりません。")
        Ret.Add(Space(10) + "部品情報は無視されます。 ")
        Ret.Add(Space(10) + " ")
        Ret.Add(Space(10) + "[")
        Ret.Add(Space(10) + "C1")
        Ret.Add(Space(10) + "0.22uF/100V")
        Ret.Add(Space(10) + "]")
        Ret.Add(Space(10) + "[")
        Ret.Add(Space(10) + "C2")
        Ret.Add(Space(10) + "0.22uF/100V")
        Ret.Add(Space(10) + "]")
        Ret.Add(Space(10) + "(")
        Ret.Add(Space(10) + "S0001")
        Ret.Add(Space(10) + "CN03 ,5")
        Ret.Add(Space(10) + "U07 ,7")
        Ret.Add(Space(10) + "C03 ,1")
        Ret.Add(Space(10) + ")")
        Ret.Add(Space(10) + "(")
        Ret.Add(Space(10) + "S0002")
        Ret.Add(Space(10) + "U07 ,41")
        Ret.Add(Space(10) + "U22 ,11")
        Ret.Add(Space(10) + "U1 ,1")
        Ret.Add(Space(10) + ")")
        Return Ret
    End Function
End Class
Public Class Unknow10
    Inherits net._Format
    Public Overrides Sub Initialize()
        Me.FormatName = UpgradeUtility.ResourcesGetString(2870) & "10"
        Me.FormatIndex = 58
    End Sub
    ''' <summary>
    ''' Parses fixed-column lines. The first 32 characters hold "sequence: signal-number
    ''' signal-name", and from column 33 on is a list of "REF-PIN" tokens separated by spaces. A
    ''' line whose signal part is blank after the colon continues the previous signal, because
    ''' COMPNAME keeps its last value. Unlike the TANGO reader, blank records are skipped before
    ''' END_DATA is counted.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrEnd
        ConvertData = 0 : ConvertErr = 0
        Dim REF_NAME, SIG_SYM, putds, BU As String
        Dim COMPNAME As String = ""
        Dim COMPCNT As Int16
        Dim I As Int16, COMPFLG As Int16
        Dim net1ds As String, END_DATA As Integer
        Dim ErrStr As String
        Dim KEY1 As String = "CADNES,UNKNOW 10 netlist"
        COMPFLG = 0
        END_DATA = 0
        ConvertOut.WriteLine(KEY1)
10:
        putds = GetRecode(COMPCNT)
        If COMPCNT <> 0 Then
            If COMPFLG = 0 Then
                VB.MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        BU = putds
        If putds = "" Then GoTo 10
        COMPFLG = 1
        END_DATA = END_DATA + 1
        ' A line of 32 characters or fewer cannot carry a pin list and is reported.
        If Len(putds) < 33 Then
            GoTo PARTERR
        Else
            SIG_SYM = Trim(Left(putds, 32))
            putds = Trim(Right(putds, Len(putds) - 32))
        End If
        putds = Tabsp(putds)
        If putds = "" Then GoTo 10
        ' Example: header "2: 0002 VCC" gives "0002 VCC" after the colon and a space at 5, so
        ' COMPNAME is "VCC" and the signal number is dropped.
        I = InStr(SIG_SYM, ":")
        If I < 1 Then GoTo PARTERR
        SIG_SYM = Trim(Right(SIG_SYM, Len(SIG_SYM) - I))
        ' An empty signal part after the colon marks a continuation line, which keeps COMPNAME.
        If SIG_SYM = "" Then
        Else
            I = InStr(SIG_SYM, " ")
            If I < 1 Then GoTo PARTERR
            COMPNAME = Trim(Right(SIG_SYM, Len(SIG_SYM) - I))
        End If
100:
        ' Each pass takes one token from putds. Example: "IC1-7  R2-2" gives REF "IC1" and pin "7"
        ' and leaves "R2-2"; the next pass turns that into REF "R2" and pin "2".
        REF_NAME = ""
        SIG_SYM = ""
        I = InStr(putds, "-")
        If I < 1 Then GoTo PARTERR
        ' A dash at the end (no pin) and a dash at the start (no reference) are reported with
        ' their own messages; both drop the rest of the line.
        If Len(putds) = I Then
            REF_NAME = Trim(Left(putds, I - 1))
            putds = UpgradeUtility.ResourcesGetString(5444) & " REF= " & REF_NAME & vbCr & Str(END_DATA)
            GoTo 110
        ElseIf I > 1 Then
            REF_NAME = Trim(Left(putds, I - 1))
        Else
            putds = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & COMPNAME & vbCr & Str(END_DATA)
            GoTo 110
        End If
        putds = Right(putds, Len(putds) - I)
        putds = Trim(putds)
        I = InStr(putds, " ")
        If I < 1 Then
            SIG_SYM = Trim(putds)
            If SIG_SYM = "" Or SIG_SYM = "," Then GoTo PARTERR
            ' A trailing comma is removed from the last pin. The leftover "," is then parsed as
            ' one more token, which has no dash and so reaches PARTERR after the pin's line is
            ' written.
            If Right(SIG_SYM, 1) = "," Then
                SIG_SYM = Left(SIG_SYM, Len(SIG_SYM) - 1)
                putds = ","
            Else
                putds = ""
            End If
        Else
            SIG_SYM = Trim(Left(putds, I - 1))
            If SIG_SYM = "" Then GoTo PARTERR
            putds = Right(putds, Len(putds) - I)
            putds = Trim(putds)
        End If
        ' A second dash in the pin, as in "U1-2-3", reports the record without writing a line.
        If InStr(SIG_SYM, "-") > 0 Then
            putds = UpgradeUtility.ResourcesGetString(5444) & " REF= " & REF_NAME & vbCr & Str(END_DATA)
            GoTo 110
        End If
        net1ds = COMPNAME & " " & REF_NAME & " " & SIG_SYM
        ConvertOut.WriteLine(net1ds)
        ConvertData = ConvertData + 1
        If InStr(REF_NAME, " ") > 0 Then
            ErrStr = "参照名に空白があります。　エラー 行番号 " & Str(END_DATA)
            ErrStr = ErrStr & "<-->" & BU
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 10")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(ErrStr)
            ConvertErr = ConvertErr + 1
        End If
        If InStr(SIG_SYM, " ") > 0 Then
            ErrStr = "端子名に空白があります。　エラー 行番号 " & Str(END_DATA)
            ErrStr = ErrStr & "<-->" & BU
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 10")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(ErrStr)
            ConvertErr = ConvertErr + 1
        End If
        ' Remaining tokens loop back to 100; otherwise the next record is read.
        If putds <> "" Then GoTo 100
        GoTo 10
110:
        ' Shared error exit: writes the run header before the first error, then the message with
        ' the original record BU appended, and continues with the next record.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "UNKNOW 10")
            ConvertEOut.WriteLine(" ")
        End If
        putds = putds & "<-->" & BU
        ConvertEOut.WriteLine(putds)
        ConvertErr = ConvertErr + 1
        GoTo 10
' Structural errors (short line, no colon, no space in the header, no dash, empty pin) quote only
' the record count.
PARTERR:
        putds = UpgradeUtility.ResourcesGetString(11118) & " " & Str(END_DATA)
        GoTo 110
ErrEnd:
        Cursor.Current = Cursors.Default
        putds = "Net input of UNKNOW 10 format " & ErrorToString()
        VB.MsgBox(putds, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        Dim ListNum As Int16 = 1
        Dim SigNum As Int16 = 1
        Dim SigCount As Int16 = 0
        Dim SigWork As String = ""
        Dim OutWork As String = ""
        Dim Sig As String
        Dim Ref As String
        Dim Tan As String

        Try
            For Each One As PINLIST In data
                With One
                    Sig = .Sig.Trim
                    Ref = .Ref.Trim
                    Tan = .Tan.Trim
                End With

                If Sig <> SigWork Then
                    If OutWork <> "" Then ConvertOut.WriteLine(OutWork)
                    OutWork = Trim(Str(ListNum)) + ":"
                    OutWork = OutWork + " " + VB6.Format(SigNum, "0000") + " " + Sig
                    ' A header of 32 characters or more gets a single space instead of padding, so
                    ' its tokens start later than column 33.
                    If Len(OutWork) < 32 Then
                        OutWork += Space(32 - Len(OutWork))
                    Else
                        OutWork += " "
                    End If
                    ListNum += 1
                    SigNum += 1
                    SigWork = Sig
                    SigCount = 0
                End If
                Dim net4 As String
                net4 = Ref & "-" & Tan
                ' After four tokens the line is flushed and a continuation line holding only the
                ' list number is started, padded to 32 columns so the reader sees an empty signal
                ' part.
                If SigCount = 4 Then
                    ConvertOut.WriteLine(OutWork)
                    OutWork = Trim(Str(ListNum)) + ":"
                    OutWork += New String(" "c, 32 - Len(OutWork))
                    ListNum += 1
                    SigCount = 0
                End If
                SigCount += 1
                OutWork += " " & net4
            Next
            ' Flushes the last line; with empty data this writes one empty line.
            ConvertOut.WriteLine(OutWork)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the title, a description of the two line kinds (signal line and continuation line),
    ''' notes that the pairs start past column 32 and that "-" must have no spaces on either side,
    ''' then four example lines.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim Ret As New List(Of String)
        Ret.Add(Title())
        Ret.Add("")
        Ret.Add("")
        Ret.Add(Space(10) + "シ－ケンス番号:△信号シ－ケンス番号△信号名△△△参照名－端子番号△参照名－端子番号")
        Ret.Add(Space(10) + "シ－ケンス番号:△△△△△△△△△△△△△△△△△参照名－端子番号△参照名－端子番号")
        Ret.Add(" ")
        Ret.Add(Space(10) + "                      ※△ 空白 又はタブ")
        Ret.Add(" ")
        Ret.Add(Space(10) + "参照名－端子番号△参照名－端子番号は32桁目以降となります")
        Ret.Add(Space(10) + Chr(34) + " - " + Chr(34) + "の両側に空白が有ってはなりません。")
        Ret.Add(" ")
        Ret.Add(Space(10) + "1: 0001 S1                     IC1-7  R2-2")
        Ret.Add(Space(10) + "2: 0002 VCC                    U6-4   R1-2  IC8-1 IC1-1")
        Ret.Add(Space(10) + "3:                             R2-2   R1-1")
        Ret.Add(Space(10) + "4: 0003 S2                     U5-2 C8-1 U6-5")
        Return Ret
    End Function
End Class
