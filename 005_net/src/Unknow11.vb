' Reads and writes a comma-separated net report in which each line carries a sequence label, a
' signal name and space-separated reference-pin pairs. PutDatas groups adjacent PINLIST entries by
' signal into numbered NET lines, wrapping long ones onto continuation lines whose first two
' fields are blank. Convert reads such lines back, carries the last signal name onto continuation
' lines, and writes one "signal reference pin" line per pair. Both use the base class writer
' ConvertOut, and Convert also uses GetRecode, Tabsp, the error writer ConvertEOut and the
' ConvertData and ConvertErr counters.
Imports Microsoft.VisualBasic.Compatibility
Public Class Unknow11
    Inherits _Format
    'Class UNKNOW 11 format
    Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub Initialize()
        FormatName = Common.UpgradeUtility.ResourcesGetString(2870) + "11"
        FormatIndex = 59
    End Sub

    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        Dim nRec As Short = 1
        Dim sTmp As String
        Dim sSig, sTest As String
        Dim sOut As String
        Dim sSig_ As String
        Dim sRef As String
        sSig_ = ""
        sOut = ""
        ' Continuation prefix with blank sequence and signal fields; a line that still equals it
        ' holds no pairs and is not flushed on a signal change.
        sTest = "   ," + Space(8) + ","
        ConvertOut.WriteLine("SIG NET report")
        ' Keeps only the file name after the last backslash of Outnm, e.g. "C:\out\a.net" gives
        ' position 7 and "a.net"; no backslash, or one at position 1, leaves the name whole.
        sTmp = Outnm
        nRec = InStrRev(sTmp, "\")
        If (nRec > 1) Then
            sTmp = Trim(Right(sTmp, Len(sTmp) - nRec))
        End If
        ConvertOut.WriteLine("File:" + sTmp)
        ' nRec is reused from here as the NET sequence counter.
        nRec = 1
        Try
            For Each pPn As Common.PINLIST In data
                sSig = pPn.Sig.Trim
                sRef = pPn.Ref.Trim
                sTmp = pPn.Tan.Trim
                ' Entries merge only while the same signal stays adjacent, so a signal that
                ' reappears later in the list gets a new NET number.
                If (sSig <> sSig_) Then
                    If (sOut <> "") And (sOut <> sTest) Then
                        ConvertOut.WriteLine(sOut)
                    End If
                    ' E.g. the first signal GND starts "NET1,GND,", and its first pair R1/2 is
                    ' appended without a space, giving "NET1,GND,R1-2".
                    sOut = "NET" & VB6.Format(nRec, "0") + "," + sSig + ","
                    nRec = nRec + 1
                    sSig_ = sSig
                End If
                sSig = sRef + "-" + sTmp
                ' Wraps before a pair would pass 70 characters, but never while the line still
                ' ends in a comma, so a wrap never leaves a line without a pair.
                If (Len(sOut) + Len(sSig) > 70) And (Right(sOut, 1) <> ",") Then
                    ConvertOut.WriteLine(sOut)
                    sOut = sTest
                End If
                If (Right(sOut, 1) <> ",") Then sOut = sOut + " "
                sOut = sOut + sSig

            Next
            ' Flushes the last group; with empty data this writes one blank line.
            ConvertOut.WriteLine(sOut)
        Catch ex As Exception
            ' Any exception reports failure, and lines already written stay in the output.
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the help text for this format: the title, a layout template and a worked example that
    ''' includes continuation lines.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ret As New List(Of String)
        ret.Add(Title())
        ret.Add("")
        ret.Add(Space(10) + "SIG NET report")
        ret.Add(Space(10) + "File:xxxxxxxx Date:Tuesday, September 10, 2019")
        ret.Add("")
        ret.Add("")
        ret.Add(Space(10) + "シ－ケンス名,信号名,参照名－端子番号△参照名－端子番号")
        ret.Add(Space(10) + "△△△△,△△△△△,参照名－端子番号△参照名－端子番号    継続になります")
        ret.Add(Space(10) + "シ－ケンス名,信号名,参照名－端子番号△参照名－端子番号")
        ret.Add(Space(10) + "シ－ケンス名,信号名,参照名－端子番号△参照名－端子番号")
        ret.Add(" ")
        ret.Add(Space(10) + "                      ※△ 空白 又はタブ")
        ret.Add(" ")
        ret.Add(Space(10) + """ - ""の両側に空白が有ってもかまいません。")
        ret.Add(" ")
        ret.Add(Space(10) + "NET1,S0001,IC1-7 R2-2")
        ret.Add(Space(10) + "NET2,GND,U6-4 R1-2 IC8-1")
        ret.Add(Space(10) + "    ,   ,R2-2 R1-1")
        ret.Add(Space(10) + "NET3,S0002,U5-2 C8-1 U6-5")
        ret.Add(Space(10) + "    ,     ,CI2-2 R1-5")
        Return ret
    End Function
    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_
        Dim nRec, nPos, nP As Short
        Dim sTmp, sSig, sPin, sRef, sDList, sLine As String
        Dim nRt As Integer = 0
        ConvertData = 0
        ConvertErr = 0
        nRec = 0
        sSig = ""
        Dim Ind As String = "CADNES,UNKNOW 11 netlist"
        ConvertOut.WriteLine(Ind)
NxtRec:
        ' GetRecode sets nPos nonzero at the end of input, and a message box appears if no
        ' nonblank record was read before that.
        sTmp = GetRecode(nPos)
        If (nPos <> 0) Then
            If (nRec = 0) Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), , Common.UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If
        sDList = sTmp
        If (sTmp = "") Then GoTo NxtRec
        ' nRec is only a flag that data was seen; nRt counts nonblank records and is the line
        ' number used in messages.
        nRec = 1
        nRt = nRt + 1
        sTmp = Tabsp(sTmp)
        If (sTmp = "") Then GoTo NxtRec
        ' Skips the header lines that PutDatas writes.
        If (sTmp.StartsWith("SIG NET")) Or (sTmp.StartsWith("File:")) Then GoTo NxtRec
        nPos = InStr(sTmp, ",")
        ' Lines with no comma are ignored without an error.
        If (nPos < 1) Then GoTo NxtRec
        ' The first field, the sequence label, is dropped; a line holding only "," is a delimiter
        ' error.
        If (nPos = 1) Then
            If (sTmp.Length = 1) Then GoTo ErrDelm
            sTmp = Trim(Right(sTmp, Len(sTmp) - 1))
        Else
            If (nPos = sTmp.Length) Then GoTo ErrDelm
            'Check Sequence Name 
            sTmp = Trim(Right(sTmp, Len(sTmp) - nPos))
        End If
        nPos = InStr(sTmp, ",")
        If (nPos < 1) Then GoTo ErrDelm
        ' An empty signal field keeps sSig from the previous line, which is how continuation lines
        ' join their net. E.g. "    ,   ,R2-2 R1-1" has its first comma at 5, the rest trims to
        ' ",R2-2 R1-1", the second comma is at 1, and "R2-2 R1-1" is kept under the earlier
        ' signal.
        If (nPos = 1) Then
            sTmp = Trim(Right(sTmp, Len(sTmp) - 1))
        Else
            If (nPos = Len(sTmp)) Then GoTo ErrDelm 'Line is SigName Only
            sSig = Trim(Left(sTmp, nPos - 1))
            sTmp = Trim(Right(sTmp, Len(sTmp) - nPos))
        End If

        If (InStr(sSig, " ") > 0) Then
            sTmp = Common.UpgradeUtility.ResourcesGetString(8474) + " " + Str(nRt) 'お名前が変です。
            GoTo ErrRet
        End If

' Parses one "ref-pin" token per pass; spaces around "-" are allowed because both sides are
' trimmed.
OneLoop:
        sRef = ""
        sPin = ""

        nP = InStr(sTmp, "-")
        ' A token without "-" ends the line as a delimiter error; "-" at position 1 means no
        ' reference, and "-" as the last character means no pin.
        If (nP < 1) Then GoTo ErrDelm
        If (nP > 1) Then
            sRef = Trim(Left(sTmp, nP - 1))
        Else
            sTmp = Common.UpgradeUtility.ResourcesGetString(6292) + " SIG.= " + sSig + vbCr + Str(nRt)
            GoTo ErrRet
        End If
        If Len(sTmp) = nP Then
            sTmp = Common.UpgradeUtility.ResourcesGetString(5444) + " REF= " + sRef + vbCr + Str(nRt)
            GoTo ErrRet
        End If
        sTmp = Right(sTmp, Len(sTmp) - nP)
        sTmp = Trim(sTmp)
        nP = InStr(sTmp, " ")
        ' Last token of the line: a trailing comma is stripped and sTmp is set to ",", so the loop
        ' still moves on to the next record.
        If (nP < 1) Then
            sPin = Trim(sTmp)
            If (sPin = "" Or sPin = ",") Then GoTo ErrDelm
            If (Right(sPin, 1) = ",") Then
                sPin = Left(sPin, Len(sPin) - 1)
                sTmp = ","
            Else
                sTmp = ""
            End If
        Else
            sPin = Trim(Left(sTmp, nP - 1))
            If (sPin = "") Then GoTo ErrDelm
            sTmp = Right(sTmp, Len(sTmp) - nP)
            sTmp = Trim(sTmp)
        End If

        ' A token with a second "-", such as "R1-2-3", leaves a "-" in the pin and is reported.
        If (InStr(sPin, "-") > 0) Then
            sTmp = Common.UpgradeUtility.ResourcesGetString(5444) & " REF= " & sRef & vbCr & Str(nRt)
            GoTo ErrRet
        End If

        sLine = sSig + " " + sRef + " " + sPin
        ConvertOut.WriteLine(sLine)

        ConvertData = ConvertData + 1
        ' A reference containing a space, e.g. from "R 2-3", is reported, and the rest of that
        ' line is skipped.
        If (InStr(sRef, " ") > 0) Then
            sTmp = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(nRt) 'なまえーでエラー
            sTmp = sTmp & vbCr & " REF= " & sRef
            GoTo ErrRet
        End If

        If (InStr(sPin, " ") > 0) Then
            sTmp = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(nRt)
            sTmp = sTmp & vbCr & " REF = " & sRef & " PIN = (" & sPin & ")"
            GoTo ErrRet
        End If
        If (sTmp <> "") Then
            If (sTmp = ",") Then GoTo NxtRec
            GoTo OneLoop
        End If
        GoTo NxtRec
ErrRet:
        ' The error file header is written once, before the first error; each message is followed
        ' by "<-->" and the raw record, and reading resumes with the next record.
        If (ConvertErr = 0) Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 11N")
            ConvertEOut.WriteLine("")
        End If
        sTmp = sTmp & "<-->" & sDList
        ConvertEOut.WriteLine(sTmp)
        ConvertErr = ConvertErr + 1
        GoTo NxtRec
ErrDelm: '"データの区切り文字が項目数と合わない。 行
        sTmp = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(nRt)
        GoTo ErrRet
' Runtime errors restore the cursor, show the message and stop the conversion.
Err_:        'Error Catch
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        sTmp = "Net input of Unkow 11 format" + ": " + ErrorToString()
        MsgBox(sTmp, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Exit Function
    End Function

End Class
