' Reads and writes a sectioned netlist. A "NET*" line opens the net section, each signal name sits
' on its own line followed by lines of space-separated "reference.pin" items, and "END*" closes
' the section. Convert skips ahead to "NET*", then alternates between taking a signal name and
' splitting the following lines into pairs. It writes one "net ref pin" line to ConvertOut for
' each good pair and logs bad lines to ConvertEOut. PutDatas rebuilds the sectioned layout from
' PINLIST entries, with up to four items per line.
Option Strict Off
Option Explicit On

Imports Common

Public Class Mypcb
    Inherits _Format

    Public Overrides Sub Initialize()
        Me.FormatName = UpgradeUtility.ResourcesGetString(6799)
        Me.FormatIndex = 25
    End Sub

    ''' <summary>
    ''' Display text only: the layout, notes that a leading "*" marks a comment line, that any
    ''' number of spaces may separate items and that spaces around "." are optional, and then an
    ''' example.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim li As New List(Of String)

        li.Add(Me.Title)
        li.Add("")
        li.Add("")
        li.Add(Space(10) & "HDR*")
        li.Add(Space(10) & "NET*")
        li.Add(Space(10) & "信号名")
        li.Add(Space(10) & "参照名．端子番号△参照名．端子番号△参照名．端子番号△参照名．端子番号")
        li.Add(Space(10) & "参照名．端子番号△参照名．端子番号")
        li.Add(Space(10) & "信号名")
        li.Add(Space(10) & "参照名．端子番号△参照名．端子番号△参照名．端子番号△参照名．端子番号")
        li.Add(Space(10) & "END*")
        li.Add(" ")
        li.Add(Space(10) & "先頭に""*""が付いている場合、その行はコメント行とします。")
        li.Add(Space(10) & "空白は１つ以上有れば、いくつ空白が有ってもかまいません。")
        li.Add(Space(10) & "．の前後に、いくつ空白が有っても無くてもかまいません。")
        li.Add(" ")

        li.Add(Space(10) & "HDR*")
        li.Add(Space(10) & "NET*")
        li.Add(Space(10) & "VCC")
        li.Add(Space(10) & "U1.2        U2.2        IC1.7         IC2.7")
        li.Add(Space(10) & "IC3.2       IC4.2")
        li.Add(Space(10) & "SIG01")
        li.Add(Space(10) & "IC3.7       IC4.7       IC5.7         IC6.7")
        li.Add(Space(10) & "GND")
        li.Add(Space(10) & "PH4.4       PH4.6       PH4.8         C2.2")
        li.Add(Space(10) & "PH3.5       U6.7        C1.2")
        li.Add(Space(10) & "SIG002")
        li.Add(Space(10) & "U3.7        LCA1.1")
        li.Add(Space(10) & "END*")

        Return li

    End Function

    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        '-----------------------------------------------------------------------
        '  機能    : 変換後のデータを出力する
        '-----------------------------------------------------------------------

        On Error GoTo PUT_ERR

        Dim I As Integer
        Dim KETA_SAV As Short
        Dim RECORD As String
        Dim P1, P2, P3 As String
        Dim SIG_SAV As String
        Dim REC_SAV As String
        Dim REFNO As Short

        REC_SAV = ""
        SIG_SAV = ""
        REFNO = 0
        ConvertOut.WriteLine("HDR*")
        ConvertOut.WriteLine("NET*")
        ' Entries must arrive grouped by signal. The name is written whenever Sig differs from the
        ' previous entry, so a signal that reappears later gets a second name line.
        For I = 0 To data.Count - 1 Step 1

            With data.Item(I)

                P2 = Trim$(.Sig)
                ' On a signal change, the pending item line of the previous signal is flushed
                ' first. The new name then goes out on its own line, and the item count restarts.
                If P2 <> SIG_SAV Then
                    ' 二つめ以降なら
                    If REC_SAV <> "" Then ConvertOut.WriteLine(REC_SAV)
                    SIG_SAV = P2
                    REC_SAV = P2
                    ConvertOut.WriteLine(REC_SAV)
                    REC_SAV = ""
                    REFNO = 0
                End If

                P1 = Trim$(.Ref)
                P3 = Trim$(.Tan)
                RECORD = P1 & "." & P3
                REFNO = REFNO + 1
                ' A fifth item flushes the four already on the line and starts a new line with
                ' itself as the first item, which is why REFNO restarts at 1.
                If REFNO = 5 Then
                    ConvertOut.WriteLine(REC_SAV)
                    REC_SAV = ""
                    REFNO = 1
                End If
                If REC_SAV <> "" Then
                    KETA_SAV = Len(REC_SAV)

                    ' Padding sets the line length to 17, 33 or 49 before the next item. For
                    ' example, "U1.2" (length 4) gets 13 spaces, so "U2.2" starts at column 18.
                    ' The resulting length of 21 is then padded to 33.
                    If KETA_SAV > 2 And KETA_SAV < 17 Then
                        REC_SAV = REC_SAV & New String(" "c, 17 - KETA_SAV)
                    ElseIf KETA_SAV > 16 And KETA_SAV < 33 Then
                        REC_SAV = REC_SAV & New String(" "c, 33 - KETA_SAV)
                    ElseIf KETA_SAV > 32 And KETA_SAV < 49 Then
                        REC_SAV = REC_SAV & New String(" "c, 49 - KETA_SAV)
                    End If
                End If
                REC_SAV = REC_SAV & RECORD
            End With

        Next
        ' The last signal's pending items are written only here, before the END* trailer. With no
        ' data, only HDR*, NET* and END* are written.
        If REC_SAV <> "" Then ConvertOut.WriteLine(REC_SAV)

        ConvertOut.WriteLine("END*")
        Exit Function

PUT_ERR:
        MsgBox(ErrorToString, , "MYPCB エラ－")

    End Function

    Public Overrides Function Convert() As Boolean

        On Error GoTo C_ERR

        Dim GETREFLAG As Short
        Dim NRECNO As Short
        Dim RECORD As String
        Dim FCOUNT As Integer
        Dim ERRTMP As String
        Dim PINNO As String
        Dim TAB2 As Short
        Dim B_RECORD As String
        Dim B_NET As String
        Dim B_REF As String
        Dim K As String
        ConvertData = 0
        ConvertErr = 0
        GETREFLAG = 0

        RECORD = "CADNES,MYPCB netlist"
        ConvertOut.WriteLine(RECORD)

L_100:
        'シーケンシャルリード
        RECORD = Inputs.GetRecode(NRECNO)

        ' If input ends before any non-empty record, a message is shown. Running out of input
        ' later, even before "NET*", just ends the conversion.
        If NRECNO <> 0 Then
            If GETREFLAG = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If

        If RECORD = "" Then GoTo L_100

        B_RECORD = RECORD
        GETREFLAG = 1
        FCOUNT = FCOUNT + 1

        RECORD = Tabsp(RECORD)

        ' Every line before one that normalizes to exactly "NET*", including HDR*, is skipped.
        If RECORD <> "NET*" Then GoTo L_100

        B_NET = ""

L_120:
        'シーケンシャルリード
        RECORD = Inputs.GetRecode(NRECNO)

        If NRECNO <> 0 Then Exit Function

        B_RECORD = RECORD
        RECORD = Tabsp(RECORD)

        If RECORD = "" Then GoTo L_120

        If RECORD = "END*" Then Exit Function

        FCOUNT = FCOUNT + 1

        TAB2 = InStr(RECORD, ".")

        ' A line with no "." or with "." as its first character is a signal name. A name
        ' containing a space is logged but is still used for the following pins.
        If TAB2 <= 1 Then

            B_NET = RECORD
            If B_NET = "" Then GoTo NET_ERR

            '空白が入っていたらエラー
            If InStr(B_NET, " ") > 0 Then
                ERRTMP = UpgradeUtility.ResourcesGetString(8474) & " " & Str(FCOUNT) & "<-->" & B_RECORD
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MY PCB")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(ERRTMP)
                ConvertErr = ConvertErr + 1
            End If

            ' The next non-empty line other than "END*" is parsed as pins for this signal, even if
            ' it has no ".".
            Do
                'シーケンシャルリード
                RECORD = Inputs.GetRecode(NRECNO)

                If NRECNO <> 0 Then Exit Function

                B_RECORD = RECORD
                If RECORD = "" Then GoTo L_150

                FCOUNT = FCOUNT + 1
                RECORD = Tabsp(RECORD)
                If RECORD = "END*" Then Exit Function
                If RECORD <> "" Then Exit Do
L_150:
            Loop

        End If

        ' Pairs are taken left to right. For the normalized line "U1.2        U2.2", the first
        ' pass gives reference "U1", pin "2" and rest "U2.2". The second pass gives "U2" and "2",
        ' and the empty rest ends the loop. Trim removes spaces around ".", so "U1 . 2" also gives
        ' "U1" and "2".
        Do
            B_REF = ""
            PINNO = ""

            TAB2 = InStr(RECORD, ".")

            ' A bad item sends the line to the error path, which resumes at L_120 and drops the
            ' rest of the line. Pairs already written from that line stay in the output: "U1.2 X"
            ' writes "U1 2" and then logs the line for "X".
            If TAB2 <= 1 Then GoTo SINTAX_ERR

            B_REF = Trim(Left(RECORD, TAB2 - 1))

            If Len(RECORD) = TAB2 Then GoTo SINTAX_ERR

            RECORD = Right(RECORD, Len(RECORD) - TAB2)
            RECORD = Trim(RECORD)

            If RECORD = "" Then GoTo SINTAX_ERR

            TAB2 = InStr(RECORD, " ")

            If TAB2 < 1 Then
                PINNO = RECORD
                RECORD = ""
            Else
                PINNO = Left(RECORD, TAB2 - 1)

                If Len(RECORD) = TAB2 Then GoTo SINTAX_ERR

                RECORD = Right(RECORD, Len(RECORD) - TAB2)

                RECORD = Trim(RECORD)

            End If

            ' The pair is written before the checks below, so a reference with an inner space,
            ' such as "U 1" from "U 1.2", is both output and logged.
            K = B_NET & " " & B_REF & " " & PINNO
            ConvertOut.WriteLine(K)
            ConvertData = ConvertData + 1

            '各種チェック
            If InStr(B_REF, " ") > 0 Then
                ERRTMP = UpgradeUtility.ResourcesGetString(8475) & " " & Str(FCOUNT) & "<-->" & B_RECORD & Chr(13) & " REF= " & B_REF
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MY PCB")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(ERRTMP)
                ConvertErr = ConvertErr + 1
            End If

            If InStr(PINNO, " ") > 0 Then
                ERRTMP = "端子名に空白があります。　エラー 行番号 " & Str(FCOUNT) & "<-->" & B_RECORD
                ERRTMP = UpgradeUtility.ResourcesGetString(8476) & " " & Str(FCOUNT) & "<-->" & B_RECORD & Chr(13) & " REF = " & B_REF & " PIN = (" & PINNO & ")"
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MY PCB")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(ERRTMP)
                ConvertErr = ConvertErr + 1
            End If
        Loop Until RECORD = ""
        ' Once the whole line is consumed, the next record is read. B_NET keeps its value, so
        ' further lines with "." join the same signal until a new name line appears.
        GoTo L_120

NET_ERR:
        RECORD = UpgradeUtility.ResourcesGetString(11117) & " " & Str(FCOUNT)
' The first error in a run writes a header with the input name and date. Each error line then
' carries the line count and the raw record after "<-->".
ERR_OUT:
        RECORD = RECORD & "<-->" & B_RECORD

        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MY PCB")
            ConvertEOut.WriteLine(" ")
        End If

        ConvertEOut.WriteLine(RECORD)
        ConvertErr = ConvertErr + 1
        GoTo L_120

SINTAX_ERR:
        RECORD = UpgradeUtility.ResourcesGetString(11118) & " " & Str(FCOUNT)
        GoTo ERR_OUT

' Runtime errors restore the default cursor and end the conversion; lines already written stay in
' ConvertOut.
C_ERR:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        RECORD = "Net input of MY PCB format " & ErrorToString()
        MsgBox(RECORD, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function

End Class
