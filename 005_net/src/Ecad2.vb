' Reads and writes the ECAD SIMPLE NET netlist text format for the conversion framework inherited
' from _Format. Convert reads records from Inputs one at a time and splits each signal line into a
' signal name and ref-tan pairs. It writes one "signal ref tan" line per pair to ConvertOut after
' a fixed header, and logs problems to ConvertEOut while it keeps going. PutDatas goes the other
' way, grouping consecutive PINLIST entries by signal into wrapped net lines that end with a
' period. Sample returns a text description and example of the format, and both PutDatas and
' Convert return False on every path.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common

Public Class Ecad2
	Inherits _Format
	
	''' <summary>
	''' Fills the two identity fields inherited from _Format; the name comes from a resource string
	''' rather than a literal.
	''' </summary>
	Public Overrides Sub Initialize()
		'-- フォーマット名と最大項目数の初期化 --
		FormatName = UpgradeUtility.ResourcesGetString(6784)
		FormatIndex = 13
	End Sub

	''' <summary>
	''' Builds each net in buf and writes it only when the signal changes or the list ends, so
	''' entries of one signal must be adjacent in data; a signal that reappears later starts a
	''' second net line. On a run-time error a message box shows the error and the pending buf is
	''' not written.
	''' </summary>
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		'-------------------------------------------------------------
		'機能      : データをファイルに出力する関数
		'返り値    : 常にFalse
		'機能説明  : 共通変換ライブラリから呼ばれるデータ出力関数
		'備考      : エラー発生時にはエラ－メッセージを表示した後処理を
		'          : 続行する
		'-------------------------------------------------------------
		On Error GoTo MwngPutDts_Err	 '最初に出てきたエラーは以降処理しない

		Dim oldsig As String
		Dim sig As String
		Dim ref As String
		Dim tan As String
		Dim buf As String
        ' idx is Integer so that it covers every entry in the list.
        Dim idx As Integer

        ' With an empty list the loop never runs and nothing at all is written.
        oldsig = ""
		buf = ""
        For idx = 0 To data.Count - 1
            sig = Trim(data(idx).Sig)
            ref = Trim(data(idx).Ref)
            tan = Trim(data(idx).Tan)

            ' A new signal first flushes the previous net with its closing period, then starts a
            ' header padded so the colon is the 11th character: "GND" becomes "GND" plus seven
            ' spaces plus ":". Names of ten or more characters get a single space before the colon
            ' instead.
            If sig <> oldsig Then
                oldsig = sig
                If buf <> "" Then
                    ConvertOut.WriteLine(buf & ".")
                End If
                If Len(sig) < 10 Then
                    buf = sig & New String(" "c, 10 - Len(sig)) & ":"
                Else
                    buf = sig & " :"
                End If
            End If

            Dim sigsp As String
            sigsp = ref & "-" & tan
            ' Wraps before the line would pass 70 characters: with buf at 68 characters and
            ' "U811-15" (7), 75 > 70, so buf is written ending in a comma and a new line of 11
            ' spaces begins under the header. A buf ending in a space or colon is never wrapped,
            ' so the first entry after a header or indent always stays on that line, however long.
            If Len(buf) + Len(sigsp) > 70 And Right(buf, 1) <> " " And Right(buf, 1) <> ":" Then
                ConvertOut.WriteLine(buf & ",")
                buf = New String(" "c, 11)
            End If
            ' The " , " separator goes in only after a previous entry; right after the colon or
            ' the indent the entry is appended directly, e.g. "GND       :C3-2" and then "GND
            ' :C3-2 , CD2-2".
            If Right(buf, 1) <> " " And Right(buf, 1) <> ":" Then
                buf = buf & " , " & sigsp
            Else
                buf = buf & sigsp
            End If
        Next

		' Closes the last net, which the loop never writes itself.
		If buf <> "" Then
			ConvertOut.WriteLine(buf & ".")
		End If

		PutDatas = False

		Exit Function
MwngPutDts_Err: 
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Ecad2 エラ－")
		PutDatas = False
	End Function

    ''' <summary>
    ''' Runs as a loop built from GoTo labels: MwngChg_DtaTab_001 reads a record, the header parse
    ''' takes the signal before the colon, the Do loop at MwngChg_DtaTab_109_00 takes one ref-tan
    ''' pair per pass, and MwngChg_DtaTab_110_00 or the error tail sets the continuation flag and
    ''' jumps back to read. Reading stops when GetRecode reports failure through insw, on an END
    ''' line, or on a run-time error.
    ''' </summary>
    Public Overrides Function Convert() As Boolean
        Dim zcTempBuf As String
        Dim siglin, reflin As String
        Dim zcTempSig As String
        Dim zcTempRef As String
        Dim zcTempTan As String
        ' blidx stays 0 until a non-empty record has been read, which lets the end-of-input check
        ' tell an input with no data from a normal end.
        Dim blidx, rfsw, slsw, idx As Short
        Dim clnt As Integer
        Dim insw, movsw As Short
        Dim okccnt As Integer
        Dim wk As String
        Dim oldLine As String

        On Error GoTo MwngChg_DtaTab_Err   '最初に出たエラーは以降処理しない

        ' --- 共通データの初期化 ---
        Dim inform As String
        okccnt = 0 'OK件数を０件にする
        clnt = 0
        ConvertData = 0 '共通データは０件
        ConvertErr = 0  'エラー件数も０件にする

        ' --- 内部変数の初期化 ---
        rfsw = 0    'リファレンス継続スイッチ
        slsw = 0    'シグナル継続スイッチ
        siglin = ""  'シグナル行用バッファ
        reflin = ""  'リファレンス行用バッファ
        oldLine = ""

        ' --- 必ず一番最初に必要なヘッダー文字列をファイルにかく ---
        inform = "CADNES,ECAD SIMPLE NET netlist"
        ' The header goes out before any record is read, so ConvertOut gets it even when the input
        ' turns out to be empty.
        ConvertOut.WriteLine(inform)
MwngChg_DtaTab_001: 				   '1レコード読み込み

        inform = Inputs.GetRecode(insw) '読み込み関数化より
        If insw <> 0 Then '読み込み失敗なら何もしないで帰る
            If blidx = 0 Then

                'ネットデータは存在していません
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))

            End If

            Convert = False

            Exit Function
        End If

        oldLine = inform
        ' clnt counts every record read, blank ones included, so line numbers in messages count
        ' blank records too.
        clnt += 1

        '読み込んだレコードから地の文を読み飛ばし始めのTAB、空白を読み飛ばす
        If inform = "" Then GoTo MwngChg_DtaTab_001 ' 次のレコードを読み込む

        blidx = 1
        inform = NetDef.Tabsp(inform) '先頭TAB、空白除き
        If inform = "" Then GoTo MwngChg_DtaTab_001 '先頭TAB、空白で空行なら次を読む
        ' Compared before the terminator is stripped, so END in any case, alone or with a period,
        ' stops reading. Convert is
        ' never set to True, so every exit returns False.
        If UCase(inform) = "END" Or UCase(inform) = "END." Then Exit Function    'カードファイル終わり
        If Left(inform, 1) = "*" Then GoTo MwngChg_DtaTab_001 '注釈行
        'データの継続があるか？
        If Right(inform, 1) = "," Or Right(inform, 1) <> "." And Right(inform, 1) <> ";" Then
            movsw = 1 ' ; と . はネットの継続の終わりを示す。
        Else
            movsw = 0
        End If
        ' *注：行の最後に , . ; を許す。これは以前の 256 文字の
        ' ファイルを行連接するために用いる。
        If Right(inform, 1) = "," Or Right(inform, 1) = "." Or Right(inform, 1) = ";" Then
            inform = Left(inform, Len(inform) - 1)
        End If

        '終わりにあるカンマは継続行の終わりを表す
        inform = Trim(inform) ' 両側から空白を取り除く
        ' A leading comma continues the current signal: the comma is dropped and siglin keeps the
        ' name from the earlier line. A line made of nothing but a comma is an error.
        If (Left(inform, 1) = ",") Then	 '文頭に , があれば 文終わりに任せて削除
            If Len(inform) = 1 Then GoTo MwngChg_DtaTab_Err_2	'文がそれのみならエラー

            inform = Right(inform, Len(inform) - 1)
            inform = Trim(inform)
        Else
            ' After a line that ended as a continuation, a line without a leading comma is also
            ' read as pairs of the previous signal and is never searched for a new "signal:"
            ' header.
            If rfsw <> 0 Then GoTo MwngChg_DtaTab_109_00	'継続なら飛ぶ
            idx = InStr(inform, ":")
            If idx >= 1 Then					'コロンが見つかれば
                If idx > 1 Then
                    siglin = Trim(Left(inform, idx - 1)) '先頭からコロンまでを切り出してTAB、空白除き
                Else
                    GoTo MwngChg_DtaTab_Err_1
                End If
                If ((siglin = "") Or (Len(inform) = idx)) Then GoTo MwngChg_DtaTab_Err_2	'信号名がない又はコロンが行末

                ' A signal name containing a space is logged as a problem, but the line is still
                ' converted.
                If InStr(siglin, " ") > 0 Then
                    wk = UpgradeUtility.ResourcesGetString(8474) & " " & Str(clnt) & "<-->" & oldLine

                    ' The error file header is written just before the first logged problem, keyed
                    ' on ConvertErr still being 0; later problems add only their own line.
                    If ConvertErr = 0 Then
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
                        ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "ECAD SIMPLE NET")
                        ConvertEOut.WriteLine(" ")
                    End If
                    ConvertEOut.WriteLine(wk)
                    ConvertErr += 1
                End If

                inform = Right(inform, Len(inform) - idx) ' SIG : 以降を残す
                inform = Trim(inform)
            Else
                GoTo MwngChg_DtaTab_Err_1
            End If
        End If
MwngChg_DtaTab_109_00:
        ' Each pass takes one "ref - tan" pair off the front of inform. For "U252 -  8,U504 -  8"
        ' the first pass gives ref "U252" and tan "8" and leaves "U504 -  8"; the second pass
        ' writes that pair and empties inform, which ends the loop.
        Do While True
            '複数のデータがあるかもしれない
            idx = InStr(inform, "-")
            If idx < 1 Then '区切りがない
                GoTo MwngChg_DtaTab_Err_2
            End If

            If idx > 1 Then
                reflin = Trim(Left(inform, idx - 1)) 'RなしならRefをセット
            Else
                ' A pair with no ref or no tan is reported through MwngChg_DtaTab_108_00 with its
                ' own message in wk.
                wk = UpgradeUtility.ResourcesGetString(6292) & " SIG.= " & siglin & VB.vbCr & "Line No.= " & Str(clnt)

                GoTo MwngChg_DtaTab_108_00

            End If

            If Len(inform) = idx Then
                wk = UpgradeUtility.ResourcesGetString(5444) & " REF= " & reflin & VB.vbCr & "Line No.= " & Str(clnt)

                GoTo MwngChg_DtaTab_108_00

            End If '		'最後に「-」だけしかない場合の処理
            inform = Right(inform, Len(inform) - idx) ' - を取り除く
            inform = Trim(inform)	 'この時点で空白の場合がある
            idx = InStr(inform, ",") '複数のデータがあるかもしれない
            If idx < 1 Then
                zcTempTan = Trim(inform) ' Tanにはいっている数値情報をトリム
                If zcTempTan = "" Then '空白だった
                    wk = UpgradeUtility.ResourcesGetString(5444) & " REF= " & reflin & VB.vbCr & Str(clnt)
                    GoTo MwngChg_DtaTab_108_00
                Else '比較的幸せな状態だ
                    inform = "" 'レコードを全部消費したから。
                End If
            Else
                zcTempTan = Left(inform, idx - 1)
                zcTempTan = Trim(zcTempTan) ' この場合もRefにはいっているデータをトリム
                If zcTempTan = "" Then '空白だった
                    wk = UpgradeUtility.ResourcesGetString(5444) & " REF= " & reflin & VB.vbCr & Str(clnt)
                    GoTo MwngChg_DtaTab_108_00
                Else '続きがある。
                    inform = Right(inform, Len(inform) - idx)
                    inform = Trim(inform) ' ,以降を残す
                End If
            End If

            ' siglin is empty when no signal header has been accepted yet or after
            ' MwngChg_DtaTab_Err_1 cleared it, so such pairs are refused here, after parsing but
            ' before anything is written.
            If siglin = "" Then GoTo MwngChg_DtaTab_Err_1 '先頭の信号名がない場合

            'データ１件分の標準保存型へ変換すると
            zcTempBuf = siglin & " " & reflin & " " & zcTempTan
            ConvertOut.WriteLine(zcTempBuf)

            ConvertData += 1
            ' Spaces inside ref or tan are logged only after the pair has already been written and
            ' counted in ConvertData.
            If InStr(reflin, " ") > 0 Then
                '空白文字がはいっているーーーーーーーーーーーーーー
                wk = UpgradeUtility.ResourcesGetString(8475) & " " & Str(clnt) & "<-->" & oldLine & _
                    VB.vbCr & " REF= " & reflin

                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "ECAD SIMPLE NET")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(wk)
                ConvertErr += 1
            End If
            If InStr(zcTempTan, " ") > 0 Then
                '空白が入っている制限値違反ーーーーーーーーーーーーーー
                wk = UpgradeUtility.ResourcesGetString(8476) & " " & Str(clnt) & "<-->" & oldLine & _
                    VB.vbCr & " REF = " & reflin & " PIN = (" & zcTempTan & ")"

                If ConvertErr = 0 Then
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
                    ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "ECAD SIMPLE NET")
                    ConvertEOut.WriteLine(" ")
                End If
                ConvertEOut.WriteLine(wk)
                ConvertErr += 1
            End If

            '複数のデータがあるかもしれない
            If inform = "" Then
                GoTo MwngChg_DtaTab_110_00 '複数データの行ではない
            End If
        Loop

MwngChg_DtaTab_110_00:
        ' The continuation flag for the next record comes from how this line ended, as worked out
        ' into movsw before the terminator was stripped.
        If movsw <> 0 Then
            rfsw = 1
            GoTo MwngChg_DtaTab_001
        Else
            rfsw = 0
            GoTo MwngChg_DtaTab_001
        End If

' Reached for a missing colon, a colon in the first column, or a pair found while siglin is empty.
MwngChg_DtaTab_Err_1:

        'データの整合性がおかしいーーーーーーーーーーーーーー
        wk = UpgradeUtility.ResourcesGetString(11117) & " " & Str(clnt)
        siglin = "" ' 信号名の無い行の継続行は受け付けない

' Shared error tail: logs wk with the raw line, then reads the next record. The rest of the line
' is dropped and rfsw follows this line's ending.
MwngChg_DtaTab_108_00:
        wk = wk & "<-->" & oldLine
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "ECAD SIMPLE NET")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(wk)
        ConvertErr += 1

        If movsw <> 0 Then
            rfsw = 1
        Else
            rfsw = 0
        End If
        GoTo MwngChg_DtaTab_001

' Covers malformed content: a lone comma, an empty signal or nothing after the colon, and a pair
' with no "-". It only sets its own message and shares the tail above.
MwngChg_DtaTab_Err_2: ' データの整合性がおかしい

        wk = UpgradeUtility.ResourcesGetString(11118) & " " & Str(clnt)
        GoTo MwngChg_DtaTab_108_00


' Any run-time error ends the whole conversion here, unlike the format errors above, which skip
' only the bad line.
MwngChg_DtaTab_Err: 
        '何かエラーが発生した場合
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        inform = "Net Input of ECAD SIMPLE NET format " & ErrorToString()
        MsgBox(inform, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Convert = False

        Exit Function
    End Function

    ''' <summary>
    ''' Returns display lines describing the format: the title, a full-width template, the rules for
    ''' leading and trailing commas, periods and semicolons, and an example netlist ending in End.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Sample = New List(Of String)

        Sample.Add(Title())
        Sample.Add("")
        Sample.Add("")
        Sample.Add(Space(10) & "＊＊ Ｂ：ＮＥＷ．ＳＷＮ  Ｓ－ＮＥＴＬＩＳＴ  ＊＊")
        Sample.Add(Space(10) & "信号名△△△△：参照名－端子番号，参照名－端子番号，参照名－端子番号，")
        Sample.Add(Space(10) & "△△△△△△△：参照名－端子番号，参照名－端子番号，参照名－端子番号")
        Sample.Add(Space(10) & "△△△△△△△：，参照名－端子番号，参照名－端子番号，参照名－端子番号")
        Sample.Add(Space(10) & "△△△△△△△△参照名－端子番号，参照名－端子番号，参照名－端子番号．")
        Sample.Add(Space(10) & "ＥＮＤ")
        Sample.Add(" ")
        Sample.Add(Space(10) & "各区切り記号の前後に空白が有ってもかまいません。")
        Sample.Add(Space(10) & "先頭に"", ""が有ると手前のデ－タの継続行とみなし、")
        Sample.Add(Space(10) & "最後に"", ""が有ると次のデ－タは継続行とみなします。")
        Sample.Add(Space(10) & "継続しない場合は ""． ""又は ""； ""で終わります。")
        Sample.Add(" ")
        Sample.Add(" ")
        Sample.Add(Space(10) & "** LEVEL1-A.SWN  S-NETLIST **")
        Sample.Add(Space(10) & "+12V      :CD5-1,P1-C31,CP1-1,U704-1,JP38-1,JP40-1,")
        Sample.Add(Space(10) & "           JP39-1,JP37-1,U703-1,U708-1,U707-1.")
        Sample.Add(Space(10) & "A01       :U105 -  4,U104 -  4,U101 - K1,U100 - 29,U108 -  2,U218 -  8")
        Sample.Add(Space(10) & "           ,U402 -  8,U811 - 11.")
        Sample.Add(Space(10) & "A02       :U100 - 30,U101 - H2,U105 -  3,U108 -  4,U104 -  3,U218 -  7")
        Sample.Add(Space(10) & "           ,U402 -  9,U811 - 12;")
        Sample.Add(Space(10) & "GND       :C3   -  2,CD2  -  2,CD1  -  2,P1   - C9,CD3  -  2,CD  -  2,")
        Sample.Add(Space(10) & "           U104 - 12,U105 - 12,U106 - 12,U107 -  7,U108 - 10,U109 -  7,")
        Sample.Add(Space(10) & "           U809 - 10,U810 - 15,U811 - 15.")
        Sample.Add(Space(10) & "GTOSTAT   :U505 - 70,U800 - 10.")
        Sample.Add(Space(10) & "HALT      :U252 -  8,U504 -  8;")
        Sample.Add(Space(10) & "IOA02     :P2   -a16,U811 - 17.")
        Sample.Add(Space(10) & "End")
    End Function
End Class
