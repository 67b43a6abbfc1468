' Reads and writes colon-separated CR5000 netlist records for the _Format converter framework.
' Convert pulls records through Inputs.GetRecode and joins physical lines until one ends in a
' semicolon. It then strips double quotes, takes the signal, reference and pin fields into PINLIST
' entries, and logs malformed records to ConvertEOut. At the end it sorts the entries and writes
' one space-separated line per pin after a header line. PutDatas goes the other way: it orders a
' PINLIST list with Inputs.Srtref and writes each entry back as a CR5000 record, while Sample only
' returns help text.
Imports Common
Imports Common.UpgradeUtility

''' <summary>
''' Overrides Initialize, Sample, Convert and PutDatas, and keeps no fields of its own; it works
''' through ConvertOut, ConvertEOut, ConvertData and ConvertErr, which it does not declare.
''' </summary>
Public Class CR5000
    Inherits _Format

    Public Overrides Sub Initialize()
        FormatName = "CR5000"
        FormatIndex = 26
    End Sub

    ''' <summary>
    ''' Builds help text: Title, a field template with △ marking optional blanks, notes on the
    ''' rules, and example records; the first example parses in Convert to signal P5V, reference C2,
    ''' pin 2.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim textline As New List(Of String)
        textline.Add(Title)
        textline.Add("")
        textline.Add("")
        textline.Add(Space(10) & """信号名""△:△:△""XXXXXX""△:△:△""参照名""△:△""端子番号""△:△XXXX△:△""XXXX""△:△""XX""△:△XXXXXXX;")
        textline.Add(Space(10) & """信号名""△:△:△""XXXXXX""△:△:△""参照名""△:△""端子番号""△:△XXXX△:△""XXXX""△:△""XX""△:△XXXXXXX;")
        textline.Add(" ")
        textline.Add(Space(10) & "空白又はタブコードは有っても無くてもかまいません。")
        textline.Add(Space(10) & "信号名、参照名、端子番号は""(ダブルクウォーテーション)でくくられていなければなりません｡")
        textline.Add(Space(10) & "各項目の区切り記号：も必要です。 ")
        textline.Add(Space(10) & "信号名エラーで信号名が空白の場合は前の信号名がセットされます。")
        textline.Add(Space(10) & "中間ファイル作成処理後、信号名でソートされます。")
        textline.Add(Space(10) & "他フォーマット変換出力は参照名でソートされてから出力されます。")
        textline.Add(" ")
        textline.Add(Space(10) & """P5V""   : POWER : ""1u16V""  :  : ""C2"" : ""2""  : UNFIXED   : ""1.cmp352"" : ""2""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """GND""   : GROUND: ""1u16V""  :  : ""C3"" : ""1""  : UNFIXED   : ""1.cmp384"" : ""1""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """SIGN188"":      : ""1u16V""  :  : ""C3"" : ""2""  : UNFIXED   : ""1.cmp384"" : ""2""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """SIGN209"":      : ""47u35V"" :  : ""C4"" : ""1""  : UNFIXED   : ""1.cmp220"" : ""1""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """SIGN210"":      : ""47u35V"" :  : ""C4"" : ""2""  : UNFIXED   : ""1.cmp220"" : ""2""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """SIGN209"":      : ""1u10V""  :  : ""C5"" : ""1""  : UNFIXED   : ""1.cmp221"" : ""1""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """SIGN210"":      : ""1u10V""  :  : ""C5"" : ""2""  : UNFIXED   : ""1.cmp221"" : ""2""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """P5V""   : POWER : ""47u35V"" :  : ""C6"" : ""1""  : UNFIXED   : ""1.cmp356"" : ""1""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """GND""   : GROUND: ""47u35V"" :  : ""C6"" : ""2""  : UNFIXED   : ""1.cmp356"" : ""2""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """P5V""   : POWER : ""47u35V"" :  : ""C7"" : ""1""  : UNFIXED   : ""1.cmp219"" : ""1""  : PACKAGESYMBOL;")
        textline.Add(Space(10) & """GND""   : GROUND: ""47u35V"" :  : ""C7"" : ""2""  : UNFIXED   : ""1.cmp219"" : ""2""  : PACKAGESYMBOL;")
        Return textline
    End Function

    ''' <summary>
    ''' Reads every record into pindat in input order, then at CONVERR sorts and writes it; both the
    ''' normal end of input and an unterminated last record reach CONVERR, so pins parsed before
    ''' that point are still written.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        Dim pinrec As Short, J As Integer
        Dim recode As Short
        Dim memory, card As String
        Dim pointer As Short
        Dim nrec As Integer
        Dim pindat As New List(Of PINLIST)
        Dim EOUT As String
        Dim rs As String
        Dim Tmpref, CurrentRef, refcurrent As String

        ' A runtime error jumps to CONVERR_END, which reports it and skips the output loop, so
        ' nothing from pindat is written in that case.
        On Error GoTo CONVERR_END
        ConvertData = 0                     '出力データ件数
        ConvertErr = 0                      '出力エラー件数

        ' nrec counts non-blank physical lines and is quoted in error messages; pinrec turns 1
        ' once any line is read, so the end-of-input message only appears for empty input.
        nrec = 0
        pinrec = 0

        pindat.Clear()

        ' CurrentRef holds the signal of the record being parsed, refcurrent the last non-empty
        ' signal, which fills in a blank one.
        CurrentRef = ""   '信号名
        refcurrent = ""  '前の信号名を記録
        '----入力データの読み込み

        rs = "CADNES,CR5000 netlist"
        ' The header line is written before any data, so it appears even when the input is empty.
        ConvertOut.WriteLine(rs)
        Do
            card = Inputs.GetRecode(recode)
            ' A nonzero recode ends reading; the pins collected so far are still sorted and
            ' written at CONVERR.
            If recode <> 0 Then
                If pinrec = 0 Then
                    MsgBox(ResourcesGetString(2336), , ResourcesGetString(1562))
                End If
                GoTo CONVERR
            End If

            rs = card
            ' Blank lines are skipped before nrec is incremented, so they do not shift the counted
            ' line numbers.
            If card = "" Then
                Continue Do
            End If
            nrec += 1
            pinrec = 1

            'タブとスペースがある場合には消してカードとする。
            card = NetDef.Tabsp(card)
            If card = "" Then
                Continue Do
            End If
            memory = card
            card = ""
            ' Removes every double quote; if the record continues, this quote-free first line is
            ' what EOUT accumulates.
            For J = 1 To Len(memory)
                If Mid(memory, J, 1) <> """" Then
                    card = card & Mid(memory, J, 1)
                End If
            Next

            EOUT = ""
            ' Joins continuation lines until one ends in a semicolon; blank continuation lines are
            ' skipped without counting, and if input ends first the partial record is dropped with
            ' a message.
            Do
                If Right(card, 1) = ";" Then
                    Exit Do
                End If
                EOUT = EOUT & card
                card = Inputs.GetRecode(recode)
                If recode <> 0 Then
                    MsgBox(ResourcesGetString(2343), , ResourcesGetString(1562))
                    GoTo CONVERR
                End If
                rs = card
                card = NetDef.Tabsp(card)
                If card = "" Then
                    Continue Do '--- 読み飛ばし
                End If
                nrec += 1
            Loop
            ' From here rs holds the whole joined record and is quoted in every error message for
            ' it.
            card = EOUT & card
            rs = card

            ' Quotes are stripped again because continuation lines were appended without
            ' stripping.
            card = ""
            For J = 1 To Len(rs)
                If Mid(rs, J, 1) <> """" Then
                    card = card & Mid(rs, J, 1)
                End If
            Next J
            ' Fields by colon are signal, type, value, a fourth field, reference, pin, then fields
            ' that are ignored; a record with no colon at all falls through to LOADERR1.
            pointer = InStr(card, ":")
            If pointer >= 1 Then    '--- ':' ｶﾞｱｯﾀ
                If pointer >= 1 Then '--- 信号名のみ有
                    '--- 信号名 ｶﾞ NULL ノ ﾄｷ ｴﾗｰ
                    CurrentRef = Trim(Left(card, pointer - 1))
                    ' A blank signal inherits the previous non-empty signal and is logged but
                    ' still kept; with no earlier signal the record goes to LOADERR1.
                    If CurrentRef = "" Then
                        If refcurrent = "" Then GoTo LOADERR1
                        EOUT = ResourcesGetString(11117) & " " & Str(nrec) & "<-->" & rs
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                            ConvertEOut.WriteLine("")
                        End If
                        ConvertEOut.WriteLine(EOUT)
                        ConvertErr += 1
                        CurrentRef = refcurrent
                    Else
                        refcurrent = CurrentRef
                    End If

                    ' A space inside the signal name is only logged; parsing of the record
                    ' continues.
                    If InStr(CurrentRef, " ") > 0 Then
                        EOUT = ResourcesGetString(8474) & " " & Str(nrec) & "<-->" & rs
                        If ConvertErr = 0 Then
                            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                            ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                            ConvertEOut.WriteLine("")
                        End If
                        ConvertEOut.WriteLine(EOUT)
                        ConvertErr += 1
                    End If

                    ' A colon as the last character leaves no fields to parse.
                    If Len(card) = pointer Then
                        GoTo LOADERR1
                    End If
                    '--- 空白削除
                    card = Right(card, Len(card) - pointer)
                    card = Trim(card)
                    '----------------------------------------------------------
                    pointer = InStr(card, ":")
                    ' Fields two to four are dropped by cutting through the next three colons;
                    ' they may be empty, but each colon must exist and not end the string, e.g.
                    ' P5V:POWER:1u16V::C2:2:... leaves C2:2:... after the third cut.
                    If pointer < 1 OrElse Len(card) = pointer Then
                        GoTo LOADERR2
                    Else    '--- 2個目の ':' ｶﾞｱｯﾀ
                        '--- ７桁目ﾏｰｸと出力単位

                        card = Right(card, Len(card) - pointer)
                        card = Trim(card)
                        pointer = InStr(card, ":")
                        If pointer < 1 OrElse Len(card) = pointer Then
                            GoTo LOADERR2
                        Else
                            card = Right(card, Len(card) - pointer)
                            pointer = InStr(card, ":")
                            If pointer < 1 OrElse Len(card) = pointer Then
                                GoTo LOADERR2
                            Else
                                card = Right(card, Len(card) - pointer)
                                card = Trim(card)
                                pointer = InStr(card, ":")
                                '--- 参照名 ｶﾞ NULL ノ ﾄｷ ｴﾗｰ
                                If pointer > 1 Then
                                    Tmpref = Trim(Left(card, pointer - 1))
                                    If Tmpref = "" Then
                                        GoTo LOADERR2
                                    End If
                                Else
                                    GoTo LOADERR2
                                End If

                                ' A reference colon at the very end means there is no pin field,
                                ' which is an error.
                                If Len(card) <> pointer Then
                                    '----------------------------------------------------------
                                    card = Right(card, Len(card) - pointer)
                                    card = Trim(card)

                                    pointer = InStr(card, ":")
                                    ' The pin also needs a following colon, so a record ending
                                    ' right after the pin, such as ...:C2:2;, is rejected.
                                    If pointer < 1 OrElse Len(card) = pointer Then GoTo LOADERR2

                                    If pointer > 1 Then
                                        '--- 端子番号 ｶﾞ NULL ノ ﾄｷ ｴﾗｰ
                                        card = Trim(Left(card, pointer - 1))
                                        If card = "" Then
                                            GoTo LOADERR2
                                        End If
                                        ' The pin is stored before the space checks below, so
                                        ' those warnings never drop it; ConvertData counts stored
                                        ' pins.
                                        pindat.Add(New PINLIST(CurrentRef, Tmpref, card))
                                        ConvertData += 1

                                        If InStr(Tmpref, " ") > 0 Then
                                            EOUT = ResourcesGetString(8475) & " " & Str(nrec) & "<-->" & rs & vbCr & " REF= " & Tmpref
                                            If ConvertErr = 0 Then
                                                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                                                ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                                                ConvertEOut.WriteLine("")
                                            End If
                                            ConvertEOut.WriteLine(EOUT)
                                            ConvertErr += 1
                                        End If

                                        If InStr(card, " ") > 0 Then
                                            EOUT = ResourcesGetString(8476) & " " & Str(nrec) & "<-->" & rs & vbCr & " REF = " & Tmpref & " PIN = (" & card & ")"
                                            If ConvertErr = 0 Then
                                                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                                                ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                                                ConvertEOut.WriteLine("")
                                            End If
                                            ConvertEOut.WriteLine(EOUT)
                                            ConvertErr += 1
                                        End If
                                    Else
                                        GoTo LOADERR2
                                    End If
                                Else
                                    GoTo LOADERR2
                                End If
                            End If
                        End If
                    End If
                End If
                ' Parsed records skip both error labels below.
                Continue Do '----次のデータへ
            End If
' Signal-name error: the record is logged and CurrentRef is restored from refcurrent so a later
' blank signal can still inherit one.
LOADERR1:
            EOUT = ResourcesGetString(11117) & " " & Str(nrec)
            EOUT = EOUT & "<-->" & rs
            ' The first error of a run writes a header with INFNAME, NetDef.SetDate and the format
            ' name; every error write above follows the same pattern.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(EOUT)
            ConvertErr += 1
            CurrentRef = refcurrent
            Continue Do '----次のデータへ
' Reference or pin error: the record is logged and skipped, but refcurrent already holds its
' signal if it had one, so the next blank-signal record inherits from it.
LOADERR2:
            EOUT = ResourcesGetString(11118) & " " & Str(nrec)
            EOUT = EOUT & "<-->" & rs
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(ResourcesGetString(2395) & "CR5000")
                ConvertEOut.WriteLine("")
            End If
            ConvertEOut.WriteLine(EOUT)
            ConvertErr += 1
        Loop
CONVERR:
        ' Pinsort runs only for more than two pins; with two or fewer, input order is kept.
        If ConvertData > 2 Then Call Inputs.Pinsort(pindat)
        ' ConvertData equals pindat.Count here, because every Add is paired with an increment.
        For J = 0 To ConvertData - 1
            Dim BUF(4) As String
            BUF(0) = Trim(pindat.Item(J).Sig)
            BUF(1) = " "
            BUF(2) = Trim(pindat.Item(J).Ref)
            BUF(3) = " "
            BUF(4) = Trim(pindat.Item(J).Tan)
            ' Each line is signal, reference and pin joined by single spaces, e.g. P5V C2 2.
            memory = BUF(0) & BUF(1) & BUF(2) & BUF(3) & BUF(4)
            ConvertOut.WriteLine(memory)
        Next J
        Exit Function

CONVERR_END:
        ' Restores the default cursor before showing the runtime error text.
        Cursor.Current = Cursors.Default
        card = "Net input of " & "CR5000" & " format: " & ErrorToString()
        MsgBox(card, , ResourcesGetString(1562))
    End Function

    ''' <summary>
    ''' Output order is whatever order data has after Inputs.Srtref; each entry becomes one record.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo ERR
        Dim I As Integer
        Dim REF, SIG, TAN, buff As String

        Call Inputs.Srtref(data)

        buff = ""
        For I = 0 To data.Count - 1
            SIG = Trim(data.Item(I).Sig)
            REF = Trim(data.Item(I).Ref)
            TAN = Trim(data.Item(I).Tan)
            ' Fields two to four are left empty and the pin is repeated in the eighth field, so
            ' Sig GND, Ref C3, Tan 1 gives "GND"::::"C3":"1":UNFIXED ::"1":PAKAGESYMBOL; which
            ' Convert reads back as GND, C3, 1.
            buff = """" & SIG & """" & "::::" & """" & REF & """" & ":" & """" & TAN & """" & ":UNFIXED ::" & """" & TAN & """" & ":PAKAGESYMBOL;"
            ConvertOut.WriteLine(buff)
        Next

        Exit Function

' A runtime error stops writing at the current entry and shows the error text; lines already
' written are not undone here.
ERR:
        MsgBox(ErrorToString(), , "CR5000 エラ－")

    End Function


End Class
