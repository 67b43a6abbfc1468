''' <summary>
''' Reads the pin-list-by-nets section of a KiCad netlist into the program's one-line-per-pin form.
''' Convert writes a header line and skips input until a line starting with "{ Pin List by Nets". It
''' then alternates between "Net" lines, from which a signal name is cut, and pin lines of reference
''' and pin. Each pin line is written as "signal reference pin" to ConvertOut and counted in
''' ConvertData, while faulty lines go to ConvertEOut and are counted in ConvertErr. A line starting
''' with "}" ends with True, and running out of input anywhere returns False.
''' </summary>
Public Class KiCad2
    Inherits _Format
#Region "Constructor"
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
        On Error GoTo CnvErr
        Dim sline, sgn, sref, sterm As String
        ' b first marks that a non-blank line has been read, and is later reused for quote and
        ' space positions; p holds space positions.
        Dim b, p, cKY As Integer
        ' LineNo counts only non-blank records, so error line numbers do not count blank lines.
        Dim LineNo As Integer = 0

        ConvertData = 0
        ConvertErr = 0
        b = 0
        sgn = ""
        sref = ""
        sterm = ""

        '1行読む
        Dim line As String = "CADNES,KiCad 2 netlist"
        Dim Rdbuff As String   'recode buffer 
        Dim preRbuff As String   'recode buffer 

        ConvertOut.WriteLine(line)
        Do
            Rdbuff = GetRecode(cKY)   'read 1 recode from input file
            ' Running out of input is a failure at every stage. The empty-input message appears
            ' only when no non-blank line was read.
            If cKY <> 0 Then
                If b = 0 Then MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), vbOKOnly, Common.UpgradeUtility.ResourcesGetString(1562))  '0 recode read
                Convert = False               'return function with abnormal end 
                Return Convert
            End If
            preRbuff = Rdbuff 'preserve sline

            '１行空白なら次の行へ
            If Rdbuff = "" Then Continue Do
            '変換開始
            b = 1
            LineNo += 1
            Rdbuff = Tabsp(Rdbuff)
            ' Everything before the pin list, such as the component section, is skipped; the Tabsp
            ' result is used only for this test.
            If Left(Rdbuff, 18) = "{ Pin List by Nets" Then
LOOP1:          Rdbuff = GetRecode(cKY)   'read 1 recode from input file
                If cKY <> 0 Then
                    Convert = False               'return function with abnormal end 
                    Return Convert
                End If
                preRbuff = Rdbuff 'preserve sline
                If Trim(Rdbuff) = "" Then GoTo LOOP1
                LineNo += 1
                ' The test is made before trimming, so a "Net " line must start at column one. Any
                ' other line here is skipped.
                If Left(Rdbuff, 4) <> "Net " Then GoTo LOOP1

' For Net 3 "GND" "GND", the first quote is at 7, so sline is "Net 3" and the rest is GND" "GND".
' The next quote at 4 then gives "GND". For Net 1 "" "", the rest begins with a quote, so the name
' is NET_ plus what follows the first four characters of "Net 1", giving NET_1.
LOOP2:          '
                '信号名の取り出し
                '
                Rdbuff = Trim(Rdbuff)
                '""がなければエラー
                b = InStr(1, Rdbuff, """")    ' 1st ' position
                ' The first quote must follow some text and must not be last. Otherwise the line
                ' is dropped and LOOP1 skips this net's pin lines up to the next "Net " line.
                If b < 2 Or b >= Len(Rdbuff) Then GoTo LOOP1
                '信号名の取り込み
                sline = Trim(Left(Rdbuff, b - 1))
                '残りの行の""を取り除く
                Rdbuff = Trim(Right(Rdbuff, Len(Rdbuff) - b))
                '先頭が""ならば空白信号
                If Left(Rdbuff, 1) = """" Then
                    'KiCad特有の空白信号表記 "NET_XX"
                    sgn = "NET_" & Trim(Right(sline, Len(sline) - 4))
                Else
                    '次の""を見つけて信号名を取得
                    b = InStr(1, Rdbuff, """")    ' 2nd ' position
                    ' A missing closing quote, or one that ends the line, drops the net just as a
                    ' bad first quote does.
                    If b < 1 Or b >= Len(Rdbuff) Then GoTo LOOP1
                    sgn = Left(Rdbuff, b - 1)
                End If

                '信号中に空白があればエラー
                p = InStr(1, sgn, " ")
                ' A name with a space is logged but still used for this net's pins.
                If p > 0 Then
                    preRbuff = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(LineNo) &
                                    "<-->" & preRbuff
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                        ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "KiCad2")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(preRbuff)
                    ConvertErr += 1
                End If
LOOP3:          '
                '端子情報の取り出し
                '
                Rdbuff = GetRecode(cKY)   'read 1 recode from input file 
                If cKY <> 0 Then
                    Convert = False               'return function with abnormal end 
                    Return Convert
                End If
                preRbuff = Rdbuff 'preserve sline
                Rdbuff = Trim(Rdbuff)
                If Rdbuff = "" Then GoTo LOOP3
                ' Pin lines are trimmed first, so the first character decides: "}" ends the
                ' conversion, and "Net " starts the next net with this line already read.
                LineNo += 1
                '"}"なら正常終了
                If Left(Rdbuff, 1) = "}" Then
                    Convert = True
                    Return Convert
                End If
                '"Net "なら次の信号、LOOP2へ
                If Left(Rdbuff, 4) = "Net " Then GoTo LOOP2

                '
                '参照名と端子の取り込み
                '
                sterm = ""        '端子 buffer clear
                sref = ""         '参照名 buffer clear
                '端子エラー時のbuffer
                p = InStr(Rdbuff, " ")       '空白位置
                ' Without a space there is no pin, so the error names an empty REF.
                If p < 1 Then
                    Rdbuff = Common.UpgradeUtility.ResourcesGetString(5444) & " REF= " & sref &
                        vbCr & Str(LineNo)
                    GoTo EOUT1
                Else
                    ' "R1 1" splits at p=3 into "R1" and "1", which is written as, for example,
                    ' "NET_1 R1 1".
                    sref = Trim(Left(Rdbuff, p - 1))   '参照名取込
                    sterm = Trim(Right(Rdbuff, Len(Rdbuff) - p))
                End If

                'まず信号名と参照名を出力
                sline = sgn & " " & sref & " " & sterm
                ' The line is written before the space checks, so a pin that fails them appears
                ' both in the output and in the error log.
                ConvertOut.WriteLine(sline)
                ConvertData += 1

                '参照名に空白があればエラー
                b = InStr(sref, " ")
                If b > 0 Then
                    Rdbuff = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(LineNo) &
                                    "<-->" & preRbuff & vbCr & " REF= " & sref
                    GoTo EOUT1
                End If
                '端子に空白があればエラー
                p = InStr(sterm, " ")
                ' For example, "U1 8 9" gives the pin "8 9", which is logged.
                If p > 0 Then
                    Rdbuff = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(LineNo) &
                                   "<-->" & preRbuff & vbCr & " REF = " & sref &
                                    " PIN = (" & sterm & ")"
                    GoTo EOUT1
                End If
                GoTo LOOP3
' EOUT1 appends the raw record and logs it, with the error file's heading (file name, date,
' format) first when it is the first error. It then returns to read more pin lines of the same
' net.
EOUT1:
                Rdbuff = Rdbuff & "<-->" & preRbuff
                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "KiCad2") '１レコードの取り込みエラー His ID: 1468
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(Rdbuff)
                ConvertErr = ConvertErr + 1
                GoTo LOOP3
            End If
        Loop

' A runtime error shows its text and returns False.
CnvErr: 'エラーの場合 Byagain

        line = "Net input of KiCad2 " & ErrorToString()
        MsgBox(line, vbOKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Convert = False
        Exit Function
    End Function

    'Initialize
    '
    Public Overrides Sub Initialize()
        FormatName = "KiCad 2"
        FormatIndex = 57
    End Sub

    '
    '
    '
    Public Overrides Function PutDatas(ByVal data As List(Of Common.PINLIST)) As Boolean
    End Function

    '
    'Sample()
    '
    '　要素数は、Contentの行数
    '
    Public Overrides Function Sample() As List(Of String)
        ' Returns display lines: Title, two blanks, then an annotated excerpt showing the skipped
        ' component section and how each Net line's signal name is chosen.
        Dim SampleData As New List(Of String)

        SampleData.Add(Title)
        SampleData.Add("")
        SampleData.Add("")
        SampleData.Add(Space(6) & "# EESchema Netlist Version 1.1 created  2017/04/05 12:00:00")
        SampleData.Add(Space(8) & "(")
        SampleData.Add(Space(10) & " ( XXXXXXXXX R1608_L  C1 0.1u {Lib=CAP}")
        SampleData.Add(Space(10) & "  (    1 +5V )")
        SampleData.Add(Space(10) & "  (    2 GND )")
        SampleData.Add(Space(10) & "  )")
        SampleData.Add(Space(10) & "       ・")
        SampleData.Add(Space(10) & "       ・")
        SampleData.Add(Space(10) & "       ・")
        SampleData.Add(Space(10) & ")")
        SampleData.Add(Space(10) & "{ Pin List by Nets     <-- ここまで読み飛ばし")
        SampleData.Add(Space(10) & "Net 1 """" """"            <-- 信号名はNet_1にする")
        SampleData.Add(Space(10) & "        R1 1")
        SampleData.Add(Space(10) & "        U1 2")
        SampleData.Add(Space(10) & "Net 2 """" """"            <-- 信号名はNet_2にする")
        SampleData.Add(Space(10) & "        R2 1")
        SampleData.Add(Space(10) & "        U2 2")
        SampleData.Add(Space(10) & "Net 3 ""GND"" ""GND""      <-- 信号名は最初の""GND""にする")
        SampleData.Add(Space(10) & "        U1 8")
        SampleData.Add(Space(8) & "       ・")
        SampleData.Add(Space(8) & "       ・")
        SampleData.Add(Space(8) & "       ・")
        SampleData.Add(Space(8) & "}")
        SampleData.Add(Space(8) & "#END")

        Sample = SampleData
    End Function

#End Region

End Class
