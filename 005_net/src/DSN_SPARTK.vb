' Converts netlists between the DESIGN SPARK PCB text layout and the program's internal pin list.
' Convert reads records through GetRecode. It skips everything up to the first Net "name" line,
' then writes one "signal ref pin" line to ConvertOut for each REF.PIN record under the current
' net. Bad records are counted in ConvertErr and reported to ConvertEOut together with their line
' count and raw text. PutDatas does the reverse: it turns a PINLIST sequence that is grouped by
' signal back into Net headers followed by REF.PIN lines.
Imports Common

Public Class DSN_SPARTK
    Inherits _Format

    Public Overrides Function Convert() As Boolean
        On Error GoTo ErrCHK
        Dim wrk As String, fNM As String
        Dim tANT As String, lp As Short
        Dim cp As Short, rCnt As Integer
        Dim rCode As Short
        ConvertData = 0 : ConvertErr = 0
        lp = 0
        ' Both header lines go to ConvertEOut; records and diagnostics go to the two outputs
        ' separately.
        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "DESIGN SPARK PCB")
        ConvertEOut.WriteLine("")

        Dim tSIG As String
        tSIG = ""
        wrk = "CADNES,DESIGN SPARK PCB netlist"
        ConvertOut.WriteLine(wrk)
        ' rCnt counts only records that are not blank after Tabsp. If GetRecode sets rCode before
        ' any Net line appears, Convert ends with nothing converted.
        Do
            wrk = GetRecode(rCode)
            If rCode <> 0 Then Exit Function
            wrk = Tabsp(wrk)
            If wrk = "" Then Continue Do
            rCnt += 1
            If Left(wrk, 5) = "Net """ Or Left(wrk, 5) = "NET """ Then Exit Do
        Loop

        ' Jumping into RdD2 makes the Net line found by the loop above get parsed. Reading again
        ' at RdDat would drop the first net's name.
        GoTo RdD2
' This is the main read loop. Every branch returns here, and it ends only when GetRecode sets a
' nonzero rCode.
RdDat:
        wrk = GetRecode(rCode)
        If rCode <> 0 Then Exit Function
        wrk = Tabsp(wrk)
        If wrk = "" Then GoTo RdDat
        rCnt += 1

RdD2:
        Dim dOLD As String
        Dim lOLD As String
        dOLD = wrk
        'ネットタイトルのあるとき
        If Left(wrk, 5) = "Net """ Or Left(wrk, 5) = "NET """ Then
            ' A bare Net " with nothing after the quote has no name to take.
            If Len(wrk) = 5 Then GoTo SkipDat1
            wrk = Right(wrk, Len(wrk) - 5)
            ' Example: Net "S001" leaves S001" after the prefix is cut, so cp is 5 and tSIG
            ' becomes S001. A cp below 2 means an empty name or no closing quote.
            cp = InStr(wrk, """")
            If cp < 2 Then GoTo SkipDat1
            tSIG = Trim(Left(wrk, cp - 1))
            'スペース文字を含むときはエラ－
            If InStr(tSIG, " ") > 0 Then
                ' A name containing a space is reported, but tSIG still keeps it for the records
                ' that follow.
                lOLD = UpgradeUtility.ResourcesGetString(8474) & "= " & Str(rCnt)
                lOLD = lOLD & "<-->" & dOLD
                ConvertEOut.WriteLine(lOLD)
                ConvertErr += 1
            End If
            GoTo RdDat
        End If

        Dim tRDD As String
        tRDD = ""
        Dim tPIN As String
        tPIN = ""

        ' A pin record is REF.PIN, optionally followed by a comma and more text. The reference is
        ' everything before the first dot.
        cp = InStr(wrk, ".")
        If cp < 1 Then GoTo SkipDat4

        If cp > 1 Then
            tRDD = Trim(Left(wrk, cp - 1))
        Else
            ' A leading dot gives no reference. The message names the current signal instead.
            wrk = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & tSIG _
            & vbCr & Str(rCnt)
            GoTo SkipDat3
        End If

        If tRDD = "" Then GoTo SkipDat4

        ' The dot is the last character, so there is no pin.
        If Len(wrk) = cp Then
            wrk = UpgradeUtility.ResourcesGetString(5444) & " REF= " _
            & tRDD & vbCr & Str(rCnt)
            GoTo SkipDat3
        End If

        wrk = Right(wrk, Len(wrk) - cp)
        wrk = Trim(wrk)
        ' Only the text between the dot and the first comma becomes the pin. Anything after the
        ' comma is discarded. Example: U1.5,x gives U1 and 5.
        cp = InStr(wrk, ",")
        If cp < 1 Then
            tPIN = Trim(wrk)
            If tPIN = "" Then GoTo SkipDat4
            wrk = ""
        Else
            tPIN = Trim(Left(wrk, cp - 1))
            If tPIN = "" Then GoTo SkipDat4
            wrk = Right(wrk, Len(wrk) - cp)
            wrk = Trim(wrk)
        End If

        ' A pin seen before any net name is reported, but it is still written below with an empty
        ' signal.
        If tSIG = "" Then
            lOLD = UpgradeUtility.ResourcesGetString(3099) & " " & Str(rCnt)
            lOLD = lOLD & "<-->" & dOLD
            ConvertEOut.WriteLine(lOLD)
            ConvertErr += 1
        End If

        Dim tANS As String
        ' Example: under S001, the record U1.5 is written as "S001 U1 5".
        tANS = tSIG & " " & tRDD & " " & tPIN
        ConvertOut.WriteLine(tANS)
        ConvertData += 1

        'スペース文字を含むときはエラ－
        If InStr(tRDD, " ") > 0 Then
            ' The line has already been written to ConvertOut. A space in the reference or pin
            ' only adds a diagnostic.
            wrk = UpgradeUtility.ResourcesGetString(8475) & " " & Str(rCnt) & "<-->" & dOLD & _
            vbCr & " REF= " & tRDD
            GoTo SkipDat2
        ElseIf InStr(tPIN, " ") > 0 Then
            wrk = UpgradeUtility.ResourcesGetString(8476) & " " & Str(rCnt) & "<-->" & dOLD & _
            vbCr & " REF = " & tRDD & " PIN = (" & tPIN & ")"
            GoTo SkipDat2
        End If

        GoTo RdDat

' The error tails share code. SkipDat1 and SkipDat4 set the message, SkipDat3 appends the raw
' line, and SkipDat2 writes it and counts the error.
SkipDat1:
        wrk = UpgradeUtility.ResourcesGetString(11117) & " " & Str(rCnt)
SkipDat3:
        wrk = wrk & "<-->" & dOLD
SkipDat2:
        ConvertEOut.WriteLine(wrk)
        ConvertErr += 1

        GoTo RdDat

SkipDat4:
        wrk = UpgradeUtility.ResourcesGetString(11118) & " " & Str(rCnt)
        GoTo SkipDat3

ErrCHK:
        ' Resume Next continues at the statement after the one that failed, so reading goes on
        ' after the message box.
        MsgBox("Net input of DESIGN SPARK PCB format " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Function

    Public Overrides Sub Initialize()
        FormatName = UpgradeUtility.ResourcesGetString(9082)
        ' FormatIndex is fixed per format class. Eagle uses 44.
        FormatIndex = 46
    End Sub
    ''' <summary>
    ''' Writes a Net "name" header whenever the trimmed Sig changes from the previous record. If the
    ''' same signal appears in two separate runs, it gets two headers. A first record whose Sig
    ''' trims to empty gets no header.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of PINLIST)) As Boolean

        On Error GoTo ErrCHK

        Dim tSIG As String
        tSIG = ""
        Dim rCnt As Integer
        rCnt = 0

        Dim I As Integer
        Dim dOLD As String
        Dim tREF As String
        Dim tSIN As String
        Dim tTAN As String
        For I = 0 To data.Count() - 1
            With data.Item(I)
                tSIN = Trim(.Sig)
                tREF = Trim(.Ref)
                tTAN = Trim(.Tan)

                'ZUKEI_NMのNET番号が変わったとき
                If tSIN <> tSIG Then
                    ConvertOut.WriteLine("Net """ & tSIN & """")
                    tSIG = tSIN
                End If

                Dim tANS As String
                ' Each pin becomes Ref.Tan, the same REF.PIN shape that Convert splits at the dot.
                tANS = tREF & "." & tTAN
                ConvertOut.WriteLine(tANS)
            End With
        Next

        Exit Function

ErrCHK:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Design Spark PCB エラ－")

    End Function

    ''' <summary>
    ''' Returns the Title followed by a template of the layout and a two-net example, each line
    ''' indented for display.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim retV As New System.Collections.Generic.List(Of String)
        retV.Add(Title) : retV.Add("") : retV.Add("")
        retV.Add(Space(10) + "Net ""信号名""")
        retV.Add(Space(10) + "参照名.端子番号")
        retV.Add(Space(10) + "参照名.端子番号")
        retV.Add(Space(10) + "Net ""信号名""")
        retV.Add(Space(10) + "参照名.端子番号")
        retV.Add(Space(10) + "参照名.端子番号")
        retV.Add(Space(15) + "・")
        retV.Add(Space(15) + "・")
        retV.Add("") : retV.Add("")

        retV.Add(Space(10) + "Net ""S001""")
        retV.Add(Space(10) + "U1.5")
        retV.Add(Space(10) + "R3.2")
        retV.Add(Space(10) + "Net ""S002""")
        retV.Add(Space(10) + "U2.3")
        retV.Add(Space(10) + "R2.1")

        Return retV
    End Function
End Class
