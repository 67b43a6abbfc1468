''' <summary>
''' Reads and writes a dot-directive net list in which a ".REM signal" line names a net and the
''' lines after it list space-separated reference and pin pairs. Convert remembers the latest .REM
''' signal in sRem and writes one "signal reference pin" line per pair to ConvertOut, logging bad
''' lines to ConvertEOut and continuing. PutDatas does the reverse from a PINLIST, emitting .PCB and
''' .CON headers and a .REM line whenever the signal changes. Both rely on the writers and counters
''' of the _Format base class.
''' </summary>
Public Class Unnon1
    Inherits _Format
    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_

        Dim pPR, pRef, sPin, sRec, sTmp, sSpc, sRem As String
        Dim nPin, nPos As Short
        Dim nRec As Integer
        ConvertData = 0
        ConvertErr = 0
        nRec = 0
        nPin = 0
        Dim Ind As String = "CADNES,UNKNOW 1 netlist"
        ConvertOut.WriteLine(Ind)
        sRem = ""
        ' Loops until GetRecode sets nPos nonzero; a message box appears only if no nonblank
        ' record was read.
        Do While (True)
            sRec = GetRecode(nPos)
            If (nPos <> 0) Then
                If (nRec = 0) Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), , Common.UpgradeUtility.ResourcesGetString(1562))
                End If
                Exit Function
            End If
            pPR = sRec

            ' Blank records are skipped without advancing nRec, so nRec numbers nonblank records
            ' only.
            If (sRec = "") Then GoTo Cnt
            sRec = Tabsp(sRec)
            nRec = nRec + 1
            ' Dot lines are directives; only .REM is used, and others such as .PCB and .CON are
            ' passed over.
            If (Left(sRec, 1) = ".") Then
                If Left(sRec, 4) = ".REM" Then
                    ' The signal is everything after the first space; a .REM line with no space
                    ' takes ErrRem.
                    nPos = InStr(sRec, " ")
                    If (nPos < 2) Then GoTo ErrRem
                    sRem = Trim(Right(sRec, Len(sRec) - nPos))
                    ' A signal containing a space is logged but still kept for the pairs that
                    ' follow.
                    If (InStr(sRem, " ") > 0) Then
                        sTmp = Common.UpgradeUtility.ResourcesGetString(8474) + " " + Str(nRec) + "<-->" + pPR
                        If (ConvertErr = 0) Then
                            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
                            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 1")
                            ConvertEOut.WriteLine(" ")
                        End If
                        ConvertEOut.WriteLine(sTmp)
                        ConvertErr = ConvertErr + 1
                    End If
                End If
                GoTo Cnt
            End If
' Takes one reference and pin per pass; repeated spaces between fields are absorbed by Trim.
NxtRepart:
            pRef = ""
            sPin = ""
            nPos = InStr(sRec, " ")
            ' A line starting with a space, or a reference with no pin after it, is a delimiter
            ' error, so a line with an odd field count such as "U1 2 U3" fails on its last
            ' reference.
            If (nPos < 1) Then GoTo ErrDelm
            If (nPos <= 1) Then GoTo ErrDelm
            pRef = Trim(Left(sRec, nPos - 1))
            If (Len(sRec) = nPos) Then GoTo ErrDelm
            sRec = Right(sRec, Len(sRec) - nPos)
            'Pin name?
            sRec = Trim(sRec)
            nPos = InStr(sRec, " ")
            If (nPos < 1) Then
                sPin = Trim(sRec)
                If (sPin = "") Then GoTo ErrDelm
                sRec = ""
            Else
                sPin = Trim(Left(sRec, nPos - 1))
                sRec = Right(sRec, Len(sRec) - nPos)
                sRec = Trim(sRec)
            End If
            sSpc = sRem + " " + pRef + " " + sPin
            ConvertOut.WriteLine(sSpc)
            ConvertData = ConvertData + 1
            ' Pairs read before any .REM line get an empty signal; the line is logged as an error
            ' and its remaining pairs are skipped.
            If (sRem = "") Then
                sTmp = Common.UpgradeUtility.ResourcesGetString(3099) + " " + Str(nRec) + "<-->" + pPR
                If (ConvertErr = 0) Then
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 1")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(sTmp)
                ConvertErr = ConvertErr + 1
                GoTo Cnt
            End If
            ' Repeats while text remains, so one line can carry any number of pairs.
            If (sRec <> "") Then GoTo NxtRepart

Cnt:
        Loop
        Exit Function
' Error paths log the message with "<-->" and the raw record, write the error file header only
' before the first error, then resume with the next record.
ErrRem:
        sRec = Common.UpgradeUtility.ResourcesGetString(11117) + " " + Str(nRec)
ErrExit:
        sRec = sRec & "<-->" & pPR
        If (ConvertErr = 0) Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 1")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(sRec)
        ConvertErr = ConvertErr + 1
        GoTo Cnt
ErrDelm:
        sRec = Common.UpgradeUtility.ResourcesGetString(11118) + " " + Str(nRec)
        GoTo ErrExit
' Runtime errors restore the cursor, show a message and end the conversion.
Err_:        'Error Catch
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        sRec = "Net input of UNKNOW 1 format " + ErrorToString()
        MsgBox(sRec, , Common.UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function
    Sub New()
        MyBase.New()
    End Sub
    Public Overrides Sub Initialize()
        FormatName = Common.UpgradeUtility.ResourcesGetString(2872)
        FormatIndex = 27
    End Sub

    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        On Error GoTo Err_
        Dim sData As String
        Dim sDP As String
        Dim sSig As String
        Dim sRef As String
        Dim sPin As String
        Dim sTmp As String
        Dim nRec As Integer
        sSig = ""
        sData = ""
        ConvertOut.WriteLine(".PCB")
        ConvertOut.WriteLine(".CON")
        For nRec = 0 To data.Count - 1
            Dim pRect As Common.PINLIST = data.Item(nRec)
            sDP = Trim(pRect.Sig)
            sRef = Trim(pRect.Ref)
            sPin = Trim(pRect.Tan)
            ' A new .REM block starts only when the signal differs from the previous entry, so
            ' entries are expected grouped by signal; the pending pair line of the previous signal
            ' is flushed first.
            If (sDP <> sSig) Then
                If (sData <> "") Then
                    ConvertOut.WriteLine(sData)
                End If
                ConvertOut.WriteLine(".REM   " + sDP)
                sSig = sDP
                sData = ""
            End If
            ' References are padded to 9 characters, or given one trailing space if longer than 8,
            ' and pins are right-aligned in 4; e.g. "U1" and "2" become "U1" plus 7 spaces and "
            ' 2", 13 characters in all.
            If (Len(sRef) > 8) Then
                sRef = sRef + " "
            Else
                sRef = sRef + Space(9 - Len(sRef))
            End If
            If (Len(sPin) < 4) Then
                sPin = Space(4 - Len(sPin)) + sPin
            End If
            sTmp = sRef & sPin
            ' Each pair adds a leading space, so with 13-character pairs a line holds 5 pairs (70
            ' characters); a sixth would reach 83, which is over 75, so it starts a new line.
            If (Len(sData) + Len(sTmp) > 75) Then
                ConvertOut.WriteLine(sData)
                sData = ""
            End If
            sData = sData + " " + sTmp
        Next
        ' Flushes the last signal's pairs; with an empty list only .PCB, .CON and one blank line
        ' are written.
        ConvertOut.WriteLine(sData)

        Exit Function
' Errors show a message box instead of propagating.
Err_:        'Error Catch
        MsgBox(ErrorToString(), , "UNNON1 エラ－")
    End Function
    ''' <summary>
    ''' Builds the help text for this format: the title, a layout template and a worked example.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim ret As New List(Of String)
        ret.Add(Title())
        ret.Add("")
        ret.Add("")
        ret.Add(Space(10) + ".PCB")
        ret.Add(Space(10) + ".CON")
        ret.Add(Space(10) + ".REM△信号名")
        ret.Add(Space(10) + "参照名△端子番号△参照名△端子番号△参照名△端子番号△参照名△端子番号")
        ret.Add(Space(10) + "参照名△端子番号△参照名△端子番号")
        ret.Add(Space(10) + ".REM△信号名")
        ret.Add(Space(10) + "参照名△端子番号△参照名△端子番号△参照名△端子番号△参照名△端子番号")
        ret.Add(" ")
        ret.Add(Space(10) + "先頭に""*""が付いている場合、その行はコメント行とします。")
        ret.Add(Space(10) + "空白は１つ以上有れば、いくつ空白が有ってもかまいません。")
        ret.Add(Space(10) + "．の前後に、いくつ空白が有っても無くてもかまいません。")
        ret.Add(" ")
        ret.Add(Space(10) + ".PCB")
        ret.Add(Space(10) + ".CON")
        ret.Add(Space(10) + ".REM GND")
        ret.Add(Space(10) + "U1   2     U2   2    IC1  7    IC2  7")
        ret.Add(Space(10) + "IC3  2     IC4  2")
        ret.Add(Space(10) + ".REM S1")
        ret.Add(Space(10) + "IC3  7     IC4  7    IC5  7    IC6  7")
        ret.Add(Space(10) + ".REM S2")
        ret.Add(Space(10) + "PH4  4     PH4  6    PH4  8    C2   2")
        ret.Add(Space(10) + "PH3  5     U6   7    C1   2")
        ret.Add(Space(10) + ".REM S3")
        ret.Add(Space(10) + "U3   7     LCA1 1")

        Return ret
    End Function
End Class
