''' <summary>
''' Reads a CONCEPT-style netlist into the program's one-line-per-pin form, and writes that form
''' back out in the same block layout. Convert writes a header line and skips input until a $$NET
''' line. It then loops over signal blocks: a signal name line, a "{" line, pin lines of reference
''' and pin number, and a "}" line. Each valid pin becomes "signal reference pin" on ConvertOut and
''' raises ConvertData, while each bad line goes to ConvertEOut and raises ConvertErr. PutDatas
''' walks PINLIST records in order to rebuild the blocks, and Sample supplies help text with an
''' example.
''' </summary>
Public Class Konsept
    Inherits _Format
#Region "Initialize"
#End Region

#Region "Method"
    '
    'ファイルの変換
    '
    'Argument なし
    '
    'Return   True  ： 正常終了
    '         False ： 異常終了
    '
    Public Overrides Function Convert() As Boolean
        '
        On Error GoTo CnvErr
        ' sgn holds the current signal for all of its pin lines until the next name line replaces
        ' it, while sref and sterm are cleared for each pin line.
        Dim sline, sgn, sref, sterm As String
        ' b first marks that a non-blank line has been read, and is later reused for a space
        ' position. These are Short, so an InStr position above 32767 overflows and ends in
        ' CnvErr.
        Dim b, p, cKY As Short
        ' LineNo counts only non-empty raw records, so the number quoted in error lines does not
        ' count blank lines of the file.
        Dim LineNo As Integer = 0

        ConvertData = 0
        ConvertErr = 0
        b = 0
        sgn = ""
        sref = ""
        sterm = ""

        '1行読む
        Dim line As String = "CADNES,CONCEPT netlist"
        Dim Rdbuff As String   'recode buffer 
        Dim preRbuff As String   'recode buffer 

        ConvertOut.WriteLine(line)

' GetRecode sets cKY non-zero when no record could be read. Before $$NET this means either no
' non-blank line at all (b still 0) or a file without the section, and both return False.
LOOP0:  Rdbuff = GetRecode(cKY)   'read 1 recode from input file
        If cKY <> 0 Then
            If b = 0 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), vbOKOnly, Common.UpgradeUtility.ResourcesGetString(1562))  '0 recode read
                Convert = False               'return function with abnormal end 
                Return Convert
            End If
            MsgBox("Invalid CONCEPT format", MsgBoxStyle.OkOnly, "エラー")
            Convert = False               'return function with abnormal end 
            Return Convert
        End If
        ' preRbuff keeps the record as read so that error lines can quote the input unchanged.
        preRbuff = Rdbuff 'preserve sline

        '１行空白なら次の行へ
        If Rdbuff = "" Then GoTo LOOP0
        '変換開始
        b = 1
        LineNo += 1
        Rdbuff = Tabsp(Rdbuff)
        If Rdbuff = "" Then GoTo LOOP0
        ' Everything before a line that is exactly $$NET after Tabsp is skipped.
        If Rdbuff <> "$$NET" Then GoTo LOOP0
LOOP1:  '
        '信号名の取り出し
        '
LOOP_1: Rdbuff = GetRecode(cKY)   'read 1 recode from input file
        If cKY <> 0 Then
            Convert = True               'return function with normal end 
            Return Convert
        End If
        preRbuff = Rdbuff 'preserve sline
        If Rdbuff = "" Then GoTo LOOP_1
        LineNo += 1
        Rdbuff = Tabsp(Rdbuff)
        If Rdbuff = "" Then GoTo LOOP_1
        ' A leading backslash is dropped and the rest trimmed, so "\+5V" becomes "+5V". PutDatas
        ' adds that backslash back for names that do not start with a letter or digit.
        If Left(Rdbuff, 1) = "\" Then
            '先頭の "\"を取り込まない 2009.6
            sgn = Trim(Right(Rdbuff, Len(Rdbuff) - 1))
        Else
            sgn = Rdbuff
        End If

        '信号中に空白があればエラー
        '２つ以上の空白は出力する前にGoodで除かれている
        If sgn = "" Then
' An empty name, such as a line holding only "\", is logged but its block is still read. Its pins
' are then not written, because sgn is empty.
LOOP_1A:    Rdbuff = Common.UpgradeUtility.ResourcesGetString(3099) & " " &
                              Str(LineNo) & "<-->" & preRbuff
            ' The first logged error writes the error file's heading (input file name, date and
            ' format name). Later errors add only their own line.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CONCEPT")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(Rdbuff)
            ConvertErr += 1
        Else
            ' A name with an inner space is logged yet kept, so its pins are still written under
            ' the spaced name.
            p = InStr(sgn, " ")
            If p > 0 Then
                preRbuff = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(LineNo) &
                                "<-->" & preRbuff
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CONCEPT")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(preRbuff)
                ConvertErr += 1
            End If
        End If
LOOP2:  '
        '端子情報の取り出し
        '
LOOP_2: Rdbuff = GetRecode(cKY)   'read 1 recode from input file 
        If cKY <> 0 Then
            Convert = False               'return function with abnormal end 
            Return Convert
        End If
        preRbuff = Rdbuff 'preserve sline
        '先頭に空白と\にた文字に対応(2009.6)
        If Rdbuff = "" Then GoTo LOOP_2
        LineNo += 1
        Rdbuff = Tabsp(Rdbuff)
        ' Any non-blank line other than "{" between the signal name and its "{" is skipped.
        If Rdbuff = "" Then GoTo LOOP2
        If Rdbuff <> "{" Then GoTo LOOP2
        '{を読んだ場合端子を取り込む
LOOP3:  '{を読んで次の行
LOOP_3: Rdbuff = GetRecode(cKY)   'read 1 recode from input file
        If cKY <> 0 Then
            Convert = False               'return function with abnormal end 
            Return Convert
        End If
        preRbuff = Rdbuff 'preserve sline
        If Rdbuff = "" Then GoTo LOOP_3
        LineNo += 1
        Rdbuff = Tabsp(Rdbuff)
        If Rdbuff = "" Then GoTo LOOP3
        ' "}" ends the block, and control returns to read the next signal name.
        If Rdbuff = "}" Then GoTo LOOP1
        '
        '参照名と端子の取り込み
        '
        sterm = ""        '端子 buffer clear
        sref = ""         '参照名 buffer clear
        '端子エラー時のbuffer
        p = InStr(Rdbuff, " ")       '空白位置
        ' A pin line without a space has no pin number and is logged via EOUT1.
        If p < 1 Then
            Rdbuff = Common.UpgradeUtility.ResourcesGetString(5444) & "Line No.= " &
                             Str(LineNo)
            GoTo EOUT1
        End If
        ' p can only be 1 here, which means the line starts with a space.
        If p <= 1 Then GoTo ERR1   '行頭に空白
        sref = Trim(Left(Rdbuff, p - 1))   '参照名取込
        ' "F100 1" gives p=5, sref "F100" and sterm "1". A space left inside the trimmed rest, as
        ' in "F100 1 2", is sent to ERR1.
        If Len(Rdbuff) = p Then GoTo ERR1   '行末に空白
        Rdbuff = Right(Rdbuff, Len(Rdbuff) - p)
        Rdbuff = Trim(Rdbuff)
        If Rdbuff = "" Then GoTo ERR1
        p = InStr(Rdbuff, " ")
        If p > 0 Then GoTo ERR1
        sterm = Rdbuff
        'まず信号名と参照名を出力
        sline = sgn & " " & sref & " " & sterm
        If sgn <> "" Then
            ConvertOut.WriteLine(sline)
            ConvertData += 1
        End If

        '端子に空白があればエラー
        b = InStr(sterm, " ")
        If b > 0 Then
            preRbuff = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(LineNo) &
                            "<-->" & preRbuff & vbCr & " REF = " & sref &
                            " PIN = (" & sterm & ")"
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CONCEPT")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(preRbuff)
            ConvertErr += 1
        End If
        GoTo LOOP3
' ERR1 and EOUT1 both leave the faulty pin unwritten and go on with the next pin line of the same
' block.
ERR1:   '端子行の空白でのエラー
        Rdbuff = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(LineNo)
        GoTo EOUT1
EOUT1:
        Rdbuff = Rdbuff & "<-->" & preRbuff
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "CONCEPT") '１レコードの取り込みエラー His ID: 1468 他 
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Rdbuff)
        ConvertErr = ConvertErr + 1
        GoTo LOOP3

' Any runtime error in Convert lands here: the cursor is reset, the error text is shown, and False
' is returned.
CnvErr: 'エラーの場合 Byagain
        Cursor.Current = System.Windows.Forms.Cursors.Default
        line = "Net input of CONCEPT format " & ErrorToString()
        MsgBox(line, vbOKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Convert = False
        Exit Function

    End Function

    'Initialize
    '
    Public Overrides Sub Initialize()
        FormatName = Common.UpgradeUtility.ResourcesGetString(1915)
        FormatIndex = 23
    End Sub

    '
    'PutDatas
    '
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
        On Error GoTo ErrEnd
        Dim crnt, ref, term, wrk, buff, upper As String

        crnt = ""
        wrk = ""
        buff = ""
        ' Records must arrive grouped by signal; a signal whose records are split apart is written
        ' as several blocks.
        ConvertOut.WriteLine("$$NET")

        For i As Integer = 0 To data.Count - 1
            With data(i)
                '配列の整理(信号名→参照名の順になっていなければならない)
                '配列内の信号でループ
                ref = Trim(.Ref)
                term = Trim(.Tan)
                crnt = Trim(.Sig)
                ' wrk remembers the signal last written. When it changes, the open block is closed
                ' (buff is non-empty once any pin line has been written), and a new name line plus
                ' "{" begins.
                If crnt <> wrk Then
                    'すでに出力で以前の信号を出力していればEND
                    '信号の出力
                    wrk = crnt
                    If buff <> "" Then ConvertOut.WriteLine("}")
                    upper = UCase(crnt)

                    ' A name whose first character, uppercased, is not 0-9 or A-Z in string order
                    ' gets a leading backslash. So "+5V" becomes "\+5V" and "-BI0A" becomes
                    ' "\-BI0A", while "ASOUT0D" stays as is.
                    If Left(upper, 1) < "0" Or (Left(upper, 1) > "9" And Left(upper, 1) < "A") Or (Left(upper, 1) > "Z") Then
                        crnt = "\" & crnt
                    End If
                    ConvertOut.WriteLine(crnt)
                    ConvertOut.WriteLine("{")
                End If
                '参照名・端子番号の出力
                buff = Space(4) & ref & " " & term
                ConvertOut.WriteLine(buff)
                'すでに出力にある信号または、最初の信号なら、信号名と参照名を出力
            End With
        Next
ExitOut: 'データの取得がすべて終わった場合
        ' The last block is closed after the loop; with no records the output is only "$$NET"
        ' followed by "}".
        ConvertOut.WriteLine("}")
        PutDatas = True
        Exit Function
' A runtime error shows its text and returns False; lines already written stay in ConvertOut.
ErrEnd: 'エラーの場合
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")
        PutDatas = False
        Exit Function
    End Function

    ''' <summary>
    ''' Returns display lines: Title, two blanks, the layout with placeholders, notes on the
    ''' backslash and on spacing, then an example of three signal blocks.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim SampleData As New List(Of String)

        SampleData.Add(Title)
        SampleData.Add("")
        SampleData.Add("")
        SampleData.Add(Space(10) & "＄＄ＮEＴ")
        SampleData.Add(Space(10) & "信号名")
        SampleData.Add(Space(10) & "｛")
        SampleData.Add(Space(10) & "△△△△参照名△端子番号")
        SampleData.Add(Space(10) & "△△△△参照名△端子番号")
        SampleData.Add(Space(10) & " ｝")
        SampleData.Add(" ")
        SampleData.Add(Space(10) & "信号名の先頭に""￥""が付く場合""￥""は取り込みません。")
        SampleData.Add(Space(10) & "空白は１つ以上有れば、いくつ空白が有ってもかまいません。")
        SampleData.Add(" ")
        SampleData.Add(Space(10) & "$$NET")
        SampleData.Add(Space(10) & "\+5V")
        SampleData.Add(Space(10) & "{")
        SampleData.Add(Space(10) & "  F100 1")
        SampleData.Add(Space(10) & "  J500 A32")
        SampleData.Add(Space(10) & "}")
        SampleData.Add(Space(10) & "\-BI0A")
        SampleData.Add(Space(10) & "{")
        SampleData.Add(Space(10) & "  U104 3")
        SampleData.Add(Space(10) & "  U200 13")
        SampleData.Add(Space(10) & "}")
        SampleData.Add(Space(10) & "ASOUT0D")
        SampleData.Add(Space(10) & "{")
        SampleData.Add(Space(10) & "  J310 4")
        SampleData.Add(Space(10) & "  U360 3")
        SampleData.Add(Space(10) & "}")

        Sample = SampleData
    End Function

#End Region

End Class
