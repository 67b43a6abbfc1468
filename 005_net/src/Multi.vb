' Reads and writes a netlist in which each record holds a signal name, a reference name and a pin
' number separated by spaces. Convert reads raw records from Inputs and normalizes each one
' through Tabsp. It splits each record into exactly three fields and writes them to ConvertOut
' separated by single spaces. Malformed records are logged to ConvertEOut. ConvertData and
' ConvertErr count the written lines and the logged errors. PutDatas writes PINLIST entries back
' in fixed-width columns and ends with a "-1" record.
Option Strict Off
Option Explicit On

Imports Common

Public Class Multi
    Inherits _Format

    Public Overrides Sub Initialize()
        Me.FormatName = UpgradeUtility.ResourcesGetString(2523)
        Me.FormatIndex = 4
    End Sub

    ''' <summary>
    ''' Builds display text only: the title, the field order, a note that fields need one or more
    ''' spaces between them, example records, and a note that the closing "-1" record may be left
    ''' out.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim li As New List(Of String)

        li.Add(Me.Title)
        li.Add("")
        li.Add("")
        li.Add(Space(10) & "信号名△△△△参照名△△△端子番号")
        li.Add(" ")
        li.Add(Space(10) & "項目の間に一つ以上の空白が必要です。")
        li.Add(" ")
        li.Add(Space(10) & "S0001 Q1  C12")
        li.Add(Space(10) & "S0001 R2  2")
        li.Add(Space(10) & "S0002 Q1  B2")
        li.Add(Space(10) & "S0002 R1  2")
        li.Add(Space(10) & "S0002 C1  1")
        li.Add(Space(10) & "VCC       R2  1")
        li.Add(Space(10) & "VCC       R1  1")
        li.Add(Space(10) & "GND       C1  2")
        li.Add(Space(10) & "GND       Q1  E1")
        li.Add(Space(10) & "-1")
        li.Add(" ")
        li.Add(Space(10) & "最後のレコ－ドの"" - 1; ""は無くてもかまいません。")

        Return li

    End Function

    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        '-----------------------------------------------------------------------
        '  機能    : 変換後のデータを出力する
        '-----------------------------------------------------------------------

        On Error GoTo PUT_ERR

        Dim I As Integer
        Dim RECORD As String
        Dim P1, P2, P3 As String

        RECORD = ""

        ' The signal is padded to 10 characters and the reference to 6. A field already that long
        ' gets one trailing space so it stays separated from the next. For example, Sig "VCC", Ref
        ' "R2" and Tan "1" give "VCC" plus seven spaces, "R2" plus four spaces, then "1".
        For I = 0 To data.Count - 1 Step 1
            With data.Item(I)
                P2 = Trim$(.Sig)
                If Len(P2) < 10 Then
                    P2 = P2 & New String(" "c, 10 - Len(P2))
                Else
                    P2 = P2 & " "
                End If
                P1 = Trim$(.Ref)
                If Len(P1) < 6 Then
                    P1 = P1 & New String(" "c, 6 - Len(P1))
                Else
                    P1 = P1 & " "
                End If
                P3 = Trim$(.Tan)
                RECORD = P2 & P1 & P3
            End With
            ConvertOut.WriteLine(RECORD)
        Next
        ' The "-1" record closes the list; Convert stops reading when it meets one, even if more
        ' records follow.
        ConvertOut.WriteLine("-1")
        Exit Function
PUT_ERR:
        MsgBox(ErrorToString, , "MULTI WIRE, PELRANO エラ－")
    End Function

    Public Overrides Function Convert() As Boolean

        On Error GoTo C_ERR

        Dim NRECNO As Short
        Dim RECORD As String
        Dim TYPE1 As String
        Dim FCOUNT As Integer
        Dim GETREFLAG As Short
        Dim K As String
        Dim B_NET As String
        Dim B_REF As String
        Dim TAB2 As Short
        Dim B_RECORD As String

        ConvertData = 0
        ConvertErr = 0
        GETREFLAG = 0
        B_NET = ""

        ' The header is written before any input is read. Convert skips records beginning with
        ' "CADNES," so its own output can be read back in.
        RECORD = "CADNES,MULTI WIRE/PELRANO netlist"
        ConvertOut.WriteLine(RECORD)

L_100:
        'シーケンシャルリード
        RECORD = Inputs.GetRecode(NRECNO)

        ' A nonzero NRECNO ends input. The message is shown only when no non-empty record was read
        ' at all.
        If NRECNO <> 0 Then
            If GETREFLAG = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            End If
            Exit Function
        End If

        B_RECORD = RECORD

        If RECORD = "" Then GoTo L_100

        GETREFLAG = 1
        ' FCOUNT counts non-empty raw records and is the line number shown in error messages.
        ' Blank records are skipped before it is counted.
        FCOUNT = FCOUNT + 1
        RECORD = Tabsp(RECORD)

        If RECORD = "" Then GoTo L_100

        If RECORD = "-1" Then Exit Function
        If Left(RECORD, 16) = "CONCISE NET LIST" Then GoTo L_100
        If Left(RECORD, 7) = "CADNES," Then GoTo L_100

        ' Fields are split at each first space. For a normalized record "S0001 Q1  C12", the net
        ' is "S0001" and the rest "Q1  C12" gives reference "Q1". Trimming then leaves pin "C12",
        ' so the output is "S0001 Q1 C12".
        TAB2 = InStr(RECORD, " ")
        If TAB2 < 1 Then GoTo NET_ERR

        B_NET = Trim(Left(RECORD, TAB2 - 1))

        If Len(RECORD) = TAB2 Then GoTo NET_ERR

        RECORD = Right(RECORD, Len(RECORD) - TAB2)
        RECORD = Trim(RECORD)

        TAB2 = InStr(RECORD, " ")

        If TAB2 < 1 Then
            RECORD = UpgradeUtility.ResourcesGetString(5444) & " REF= " & RECORD & Chr(13) & Str(FCOUNT)
            GoTo ERR_OUT
        End If

        If TAB2 <= 1 Then GoTo SINTAX_ERR

        B_REF = Trim(Left(RECORD, TAB2 - 1))

        If Len(RECORD) = TAB2 Then GoTo SINTAX_ERR

        RECORD = Right(RECORD, Len(RECORD) - TAB2)

        RECORD = Trim(RECORD)

        If RECORD = "" Then GoTo SINTAX_ERR

        ' The pin must be the last field. Any further space means extra fields, and the record is
        ' logged instead of written.
        TAB2 = InStr(RECORD, " ")

        If TAB2 < 1 Then
            TYPE1 = Trim(RECORD)
            '最後の行にピン番号のない場合は、変換せず
            If TYPE1 = "" Then GoTo SINTAX_ERR

        Else
            '複数の区切りあり
            RECORD = UpgradeUtility.ResourcesGetString(11116) & " " & Str(FCOUNT)
            GoTo ERR_OUT
        End If

        K = B_NET & " " & B_REF & " " & TYPE1
        ConvertOut.WriteLine(K)
        ConvertData = ConvertData + 1
        GoTo L_100

NET_ERR:
        RECORD = UpgradeUtility.ResourcesGetString(11117) & " " & Str(FCOUNT)
' The first error in a run writes a header with the input name and date. Each error line then
' carries the line count and the raw record after "<-->". Reading resumes afterwards, so one bad
' record does not stop the conversion.
ERR_OUT:
        RECORD = RECORD & "<-->" & B_RECORD

        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "MULTI WIRE/PELRANO")
            ConvertEOut.WriteLine(" ")
        End If

        ConvertEOut.WriteLine(RECORD)
        ConvertErr = ConvertErr + 1

        GoTo L_100

SINTAX_ERR:
        RECORD = UpgradeUtility.ResourcesGetString(11118) & " " & Str(FCOUNT)
        GoTo ERR_OUT

' Runtime errors restore the default cursor and end the conversion; lines already written stay in
' ConvertOut.
C_ERR:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        RECORD = "Net input MULTI WIRE/PELRANO format " & ErrorToString()
        MsgBox(RECORD, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function

End Class
