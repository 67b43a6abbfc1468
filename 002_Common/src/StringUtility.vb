' Helpers for padding text, Shift_JIS byte fields, quoted-token parsing, name comparison and
' number formatting. Byte fields go through PutStr, which writes a string's Shift_JIS bytes into a
' zero-filled buffer, and GetStr, which decodes up to the first NUL. Together they let
' FromStringToBytesAtIndex and FromBytesToStringAtIndex store and read a string in a fixed slot of
' a larger byte record. SeparateChr takes one space- or tab-delimited or double-quoted token off
' the front of its ByRef argument per call, using FindDQ and unMetaDQ for the quotes. SetDecimal
' sets module state that SmallDecimal and the one-argument GDS and GDS0 read, so their results
' depend on the last SetDecimal call.
Imports System.Drawing
Imports System.Windows.Forms

Public Module StringUtility

    ''' <summary>
    ''' Tolerance value read by other code; SetDecimal switches it between 0.001 and 0.00001.
    ''' </summary>
    Public SmallDecimal As Double = 0.001
    ''' <summary>
    ''' Set only by SetDecimal; True makes GDS and GDS0 show five decimals instead of four.
    ''' </summary>
    Private DecimalCt As Boolean = False


    ''' <summary>
    ''' 現在左詰のｽﾍﾟｰｽ追加
    ''' </summary>
    ''' <param name="Str">対象文字列</param>
    ''' <param name="Length">長さ</param>
    ''' <returns>現在左詰の文字列</returns>
    ''' <remarks>漢字を考慮</remarks>
    Public Function RSpaceB(ByRef Str As String, ByVal Length As Integer) As String

        ' Pads to a byte width as measured by UpgradeUtility.LenB, not a character count; for
        ' example Length 10 and a LenB of 6 gives four trailing spaces.
        Dim ln As Integer = Length - UpgradeUtility.LenB(Str)
        ' A string already wider than Length is returned unchanged, never cut.
        If ln < 0 Then ln = 0
        RSpaceB = Str + Space(ln)

    End Function
    Public Function FixedByte(ByRef Str As String, ByVal Length As Integer) As String
        ' FixedLengthString pads with spaces or truncates, so the result always has exactly Length
        ' characters.
        Dim f As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(Length)
        f.Value = Str
        Return f.ToString
    End Function
    ''' <summary>
    ''' 現在左詰のｽﾍﾟｰｽ追加
    ''' </summary>
    ''' <param name="Str">対象文字列</param>
    ''' <param name="Length">長さ</param>
    ''' <returns>現在左詰の文字列</returns>
    Public Function LSpace(ByRef Str As String, ByVal Length As Integer) As String
        ' Counts characters, not bytes; Space throws on a negative count, so Str must not be
        ' longer than Length.
        Return Space(Length - Str.Length) + Str
    End Function

    ''' <summary>
    ''' 現在右詰のｽﾍﾟｰｽ追加
    ''' </summary>
    ''' <param name="Str">対象文字列</param>
    ''' <param name="Length">長さ</param>
    ''' <returns>現在右詰の文字列</returns>
    Public Function RSpace(ByRef Str As String, ByVal Length As Integer) As String
        ' Same character-count precondition as LSpace, with the padding placed after the text.
        Return Str + Space(Length - Str.Length)
    End Function

    Public Function ChrW_SP(ByVal Ac As Long) As String
        ChrW_SP = ChrW(Ac)
    End Function

    Public Function StrRev(ByRef s As String, ByRef F As String) As Short

        ' Returns the 1-based position of the last occurrence of F in s, or 0 when it is absent,
        ' narrowed to Short.
        StrRev = InStrRev(s, F)

    End Function

    Public Function GetStr(ByRef s() As Byte) As String
        '* 文字列はByte配列の内容をShift_JISであるとみなして取得する。
        Dim u As Integer        '末尾位置（NUL検索用）
        Dim t() As Byte     '作業用
        ' ReDim with an upper bound of length minus one gives t the same size as s; an empty s
        ' gives an empty t.
        ReDim t(s.GetLength(0) - 1)        '作業用の大きさを元と合わせる。
        For u = 0 To s.GetLength(0) - 1
            t(u) = s(u)         '一文字づつコピー。
            If s(u) = 0 Then        'NULが見つかったら
                ' u is left on the NUL's index, so the ReDim below drops the NUL and everything
                ' after it.
                Exit For            '処理終了。定義上は先頭とみなすが…
            End If
        Next
        ' With no NUL the loop ends with u equal to the length, keeping every byte; for bytes 41
        ' 42 00 43, u is 2 and only the first two are decoded.
        ReDim Preserve t(u - 1)            '末尾見つけた位置までに切り詰め。

        '内容が全角文字である場合の処置
        Dim e As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        Dim JisString As String = e.GetString(t)

        GetStr = JisString      '文字列を返す。
    End Function

    Public Function BtoS(ByRef s() As Byte, ByRef j As Short) As String

        Dim t() As Byte     '作業用
        Dim i As Integer
        Dim Ex As Exception
        Try
            ' Copies only the first j bytes; j of 0 gives an empty array and an empty result.
            ReDim t(j - 1)        '作業用の大きさを元と合わせる。
            For i = 0 To j - 1
                t(i) = s(i)         '一文字づつコピー。
            Next
            BtoS = GetStr(t)
        Catch Ex
            ' Any exception here, such as j larger than s, is reported in a message box and the
            ' function returns an empty string instead of throwing.
            MsgBox("BtoS " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            BtoS = ""           '文字列を返す。
        End Try
    End Function

    Public Function GetStr(ByRef s() As Char) As String
        ' Converts the whole array, NUL characters included, unlike the Byte overload.
        GetStr = New String(s)
    End Function

    ''' <summary>
    ''' With c Nothing, a new array of the string's Shift_JIS bytes is made. Otherwise c is zeroed
    ''' first, so bytes past the string stay 0, and c must hold all of the string's Shift_JIS bytes.
    ''' </summary>
    Public Sub PutStr(ByRef s As String, ByRef c() As Byte)

        Dim i As Integer
        ' c is ByRef, so in this branch the caller's variable is replaced by a new array sized to
        ' the encoded string.
        If c Is Nothing = True Then
            Dim byte_array As New System.Collections.Generic.List(Of Byte)
            byte_array.AddRange(System.Text.Encoding.GetEncoding("shift_jis").GetBytes(s))
            c = byte_array.ToArray()
        Else
            ' Zeroing first means a shorter string never leaves bytes of the previous one behind:
            ' writing "AB" over a 4-byte buffer holding "ABCD" gives 41 42 00 00, which GetStr
            ' reads back as "AB".
            Array.Clear(c, 0, c.Length)
            i = 0
            For Each bt As Byte In System.Text.Encoding.GetEncoding("shift_jis").GetBytes(s)
                c(i) = bt
                i += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Callers storing strings are meant to go through PutStr, so this only forwards to it.
    ''' </summary>
    Public Sub SetStr(ByRef s As String, ByRef c() As Byte)
        '文字列を格納する場合は、PutStrを使うことで統一する。
        PutStr(s, c)
    End Sub

    Public Function FindDQ(ByRef bf As String) As Short

        '*** ダブルクオートを探す。 ***
        '引数として渡された文字列の中から、次の（）の位置を
        'バイト数で返す関数
        '返されるバイト数でMid、LeftをCallしてデータを切り分けて
        '利用する
        '(例)
        '	Ex.)	The "bell" is good.
        '　		　　　　 ↑↑　← (7)、（8）Byte目

        Dim i As Short
        ' Positions are counted in characters because Mid and Len work on characters.
        Dim j As Short

        j = Len(bf)
        ' Scans left to right for the first quote that is not doubled; a doubled pair is stepped
        ' over as one escaped quote.
        For i = 1 To j
            If Mid(bf, i, 1) = Chr(34) Then 'ダブルクオートだったら
                ' A quote in the last position is always taken as a closing quote.
                If i = j Then  '最後の文字だったら抜ける
                    Exit For
                ElseIf Mid(bf, i + 1, 1) <> Chr(34) Then 'エスケープじゃなかったら抜ける
                    Exit For
                Else '次のカウンタを飛ばす
                    ' Advancing i here plus the Next skips both quotes of the pair; for ab""c"d
                    ' this gives 6, and for ab"" the loop runs past the end and 0 is returned.
                    i = i + 1
                End If
            End If
        Next i
        If i > j Then   '見つからなかった
            FindDQ = 0
        Else   '見つかった
            FindDQ = i
        End If

    End Function

    Public Sub unMetaDQ(ByRef bf As String)

        '*** ダブルクオートのエスケープを取り払う。 ***
        '引数で渡された文字列内にある、連続した２個のダブルクオート（""）を
        '１つのダブルクオートに置き換える。

        Dim MetaFound As Boolean
        Dim i As Short
        Dim j As Short
        Dim Tstr As String
        Dim Rstr As String

        ' MetaFound marks that the previous character was a kept quote, so the second quote of a
        ' pair is dropped and a third starts a new pair: a""b becomes a"b and three quotes become
        ' two.
        MetaFound = False
        Rstr = ""
        For i = 1 To Len(bf)
            Tstr = Mid(bf, i, 1)
            If Tstr = Chr(34) Then
                If MetaFound = False Then
                    Rstr = Rstr & Tstr
                    MetaFound = True
                Else
                    MetaFound = False
                End If
            Else
                Rstr = Rstr & Tstr
                MetaFound = False
            End If
        Next i

        bf = Rstr

    End Sub

    Public Function SeparateChr(ByRef s As String) As String


        '*** 文字列分離（１つの文字列）関数 ***
        '引数（ｓ）から１つの文字列を取り出し、結果として返す。
        '取り出された文字列は、その後の呼び出しによる使用が行われないよう
        '引数内（ｓ）から、取り出された文字列を消し去
        Dim Fi As Short
        Dim i As Short
        Dim j As Short
        Dim Buf As String
        Dim Rstr As String

        On Error Resume Next
        ' Quoted token: the opening quote is removed and FindDQ finds the matching closing quote
        ' in what remains.
        If Left(s, 1) = Chr(34) Then   '文字列の最初の文字がダブルクオートだったら
            s = Right(s, Len(s) - 1)         '先頭のクオートを取り除く
            Fi = FindDQ(s) '相対する最後のクオートまでの長さを得る
            If Fi = 0 Then  'クオートが対になっていなかった場合（文法エラー）
                ' An unmatched quote returns the rest of the text, with escapes left doubled, and
                ' empties s.
                SeparateChr = s     'ここまでの文字列を返す
                s = ""
                Exit Function
            Else
                ' For "a""b" cd the closing quote is at 5 after the opening one is removed, so Buf
                ' is a""b, which unMetaDQ turns into a"b, and s becomes " cd".
                Buf = Left(s, Fi - 1)  '最初のクオートから、末尾のクオートの１つ前までの文字を取得
                unMetaDQ(Buf)    'エスケープシーケンス（クオートの２連続）を解消する
                SeparateChr = Buf 'ダブルクオートを外した文字列を返す
                s = Right(s, Len(s) - Fi)   '取り出した分を取り除く
            End If
        Else '先頭がダブルクオート以外だったら
            ' Unquoted token: ends at the first space or tab; for "ab" followed by a tab and "cd"
            ' the token is "ab" and s becomes "cd".
            For i = 1 To Len(s)

                Buf = Mid(s, i, 1) '１文字取得して
                If Buf = " " Or Buf = ControlChars.Tab Then Exit For '空白かタブが見つかったら抜ける
            Next i
            SeparateChr = Left(s, i - 1)      '空白もタブもない場合は行末までが取得される
            If i > Len(s) Then       '行末まで見つからなかったら
                s = ""                     '文字列を空にする
            Else '終端じゃなかったら
                s = Right(s, Len(s) - i)         '処理した区間を取り除く
            End If
        End If

        ' Leading spaces and tabs of the remainder are removed so the next call starts on a token;
        ' if only blanks remain, i ends past the end and s becomes empty.
        For i = 1 To Len(s)
            Buf = Mid(s, i, 1)
            If Buf <> " " And Buf <> ControlChars.Tab Then Exit For

        Next i
        s = Right(s, Len(s) - i + 1)    '空白（タブも含む）を詰めていく
    End Function

    Public Sub FromStringToBytesAtIndex(ByRef str As String, ByRef bytes As Byte(), ByVal index As Integer, ByVal max As Integer)
        '配列上で所定の場所にstr文字列を代入


        Dim b(max - 1) As Byte
        ' b is zero-filled by PutStr, so the string's Shift_JIS bytes must fit in max bytes and
        ' the rest of the slot is 0.
        PutStr(str, b)

        Dim len As Integer = bytes.GetLength(0)

        ' All max bytes are written, padding included, so a shorter string clears the old content
        ' of the slot.
        For i As Integer = 0 To max - 1
            '配列を超えてる代入はやめる
            If (len - 1) < (index + i) Then
                ' Writing stops at the end of the target array; with a 10-byte array, index 8 and
                ' max 4, only b(0) and b(1) are stored.
                Exit For
            End If
            bytes(index + i) = b(i)
        Next


    End Sub

    Public Function FromBytesToStringAtIndex(ByRef bytes As Byte(), ByVal index As Integer, ByVal max As Integer) As String
        '配列上の所定の場所の内容を返す
        Dim b(max - 1) As Byte

        Dim len As Integer = bytes.GetLength(0)

        ' Bytes past the end of the source stay 0, and GetStr stops at the first NUL, so a string
        ' shorter than max comes back without padding.
        For i As Integer = 0 To b.GetLength(0) - 1
            '配列を超えてる参照はやめる
            If (len - 1) < (index + i) Then
                Exit For
            End If
            b(i) = bytes(index + i)

        Next

        Return GetStr(b)

    End Function

    Public Function CompareName(ByVal a As String, ByVal b As String, ByVal keta As Integer) As Integer

        Dim Aa As String = Trim(a)
        Dim Bb As String = Trim(b)

        Dim c As String

        Dim f As String

        ' Both names are trimmed and passed through Refcnv2 before comparing; the result follows
        ' String.Compare, negative, zero or positive.
        c = Refcnv2(Aa, keta)
        f = Refcnv2(Bb, keta)


        Return String.Compare(c, f)

    End Function

    Private Sub RefSplit(ByVal st As String, ByRef Ref As String, ByRef Num As String)
        Ref = ""
        Num = ""
        Dim j As Char

        ' Letters go to Ref and digits to Num in order, and every other character is dropped; for
        ' O-20 this gives O and 20.
        For Each j In st
            If j Like "[a-z]" Or j Like "[A-Z]" Then
                Ref = Ref + j
            ElseIf j Like "[0-9]" Then
                Num = Num + j

            End If
        Next

    End Sub

    Private Function Refcnv2(ByRef st As String, ByVal keta As Integer) As String
        ' 参照名を数字部分を含めて一定の長さに変換
        ' Keta 数字部分の桁数を指定する
        ' Refcnv2 に返すｽﾄﾘﾝｸﾞは、参照名＋数字部分（桁数が満たない
        ' 場合”０”を付加する）
        ' O-20        →O-0020
        ' JOST3-なんとか→JOST0003-なんとか (Keta の数が3の場合)
        Dim Ref As String 'ﾊｲﾌﾝより左の部分
        Dim n As String 'ﾊｲﾌﾝより右の部分
        Dim Zero As String 'Keta 桁に満たない分の"0"
        Dim j As Char 'ﾙｰﾌﾟｶｳﾝﾀ
        Dim hiono As Integer  'ﾊｲﾌﾝの場所

        Dim st2 As String

        st2 = st.Trim()

        ' Blank or all-space input returns an empty string.
        If st2.Length = 0 Then
            Return ""
        End If

        ' ｽﾄﾘﾝｸﾞを処理する
        If st2.Length = 0 Then
            Ref = ""
            n = ""
            RefSplit(st2, Ref, n)

            If n.Length <> 0 Then  'ﾊｲﾌﾝがあった
                Return Ref & New String("0", keta - Ref.Length - n.Length) & n
            Else
                Return st2
            End If

        Else
            Return st
        End If
    End Function

    Public Function RightAlign(ByVal InStr As String, ByVal ViewSize As Integer, ByVal Font As Font) As String
        If String.Compare(InStr, "") = 0 Then
            Return ""
        End If

        '右ッ端から文字列の長さを測り、画面上の大きさを越えていたら１文字づつ切り取る
        Dim view As New Label
        view.Font = Font
        view.Text = InStr
        view.AutoSize = True
        Dim Strlen As Integer = view.Text.Length()

        ' Drops leading characters one at a time, so the right end is kept; ABCDEF that is too
        ' wide becomes BCDEF, then CDEF, until it fits ViewSize.
        While view.PreferredWidth > ViewSize
            Strlen = Strlen - 1
            view.Text = Microsoft.VisualBasic.Right(view.Text, Strlen)
        End While

        Return view.Text
    End Function

    Public Function SplitGet(ByVal InStr As String, Optional ByVal Split As String = ":") As String
        Dim work As String
        work = InStr
        Dim array() As String
        Dim spl(0) As Char
        ' Only the first character of Split is used as the separator.
        spl(0) = Split
        array = work.Split(spl)

        ' Returns the trimmed text before the first separator, or the whole trimmed string if
        ' there is none; "Name : value" gives "Name".
        Dim ret As String = array(0)
        Return Trim(ret)
    End Function

    Function CheckStrInChrs(ByVal Str As String, ByVal ParamArray Ch() As Char) As Boolean

        ' True if any of the given characters occurs in Str; an empty Ch list gives False.
        For Each C As Char In Ch
            If Str.IndexOf(C) <> -1 Then
                Return True
            End If
        Next

        Return False
    End Function

    Function CheckStrInChrs2(ByVal Str As String, ByVal ParamArray Ch() As Char) As String

        ' Candidates are tried in the order given in Ch, not the order they occur in Str: for
        ' "a-b/c" with '/' then '-', the result is "/".
        For Each C As Char In Ch
            If Str.IndexOf(C) <> -1 Then
                Return C
            End If
        Next

        Return ""
    End Function

    Public Sub SetDecimal(ByVal flg As Boolean)
        DecimalCt = flg
        ' The tolerance and the GDS and GDS0 precision change together from this one flag.
        If DecimalCt Then
            SmallDecimal = 0.00001
        Else
            SmallDecimal = 0.001
        End If
    End Sub

    Function GDS(ByVal num As Double) As String

        If DecimalCt Then
            ' At least one and at most five decimals, rounded: 2 gives 2.0 and 0.123456 gives
            ' 0.12346; with four places it gives 0.1235.
            Return num.ToString("#0.0####").Trim
        Else
            Return num.ToString("#0.0###").Trim
        End If

    End Function

    Function GDS0(ByVal num As Double) As String

        If DecimalCt Then
            ' Always exactly five or four decimals, so 2 gives 2.00000 or 2.0000.
            Return num.ToString("#0.00000").Trim
        Else
            Return num.ToString("#0.0000").Trim
        End If

    End Function

    Function GDS_Z3(ByVal num As Double) As String

        Return num.ToString("#0.000").Trim
    End Function

    Function GDS(ByVal num As Double, ByVal val As Integer) As String

        Return num.ToString("#0." & New String("0", val))

    End Function

    Function GIS(ByVal num As Double, ByVal val As Integer) As String

        ' val sets the minimum digit count with leading zeros, and the value is rounded: 7 with
        ' val 3 gives 007, 7.6 gives 008.
        Return num.ToString(New String("0", val))

    End Function

    Function SULike(ByVal base As String, ByVal chk As String) As Boolean
        ' Both sides are uppercased so the Like match ignores case; chk is the pattern, as in
        ' SULike("abc123", "ABC*") being True.
        base = base.ToUpper
        chk = chk.ToUpper
        Return base Like chk
    End Function

    ''' <summary>
    ''' タブコードを対象文字列から消去する。
    ''' </summary>
    Public Function STrim(ByVal src As String) As String
        Dim ret As String = ""
        If src.Length = 0 Then Return ret
        ' Trim runs before tabs are dropped, so a tab followed by a space and x gives " x", the
        ' space staying.
        Dim tgt As String = Trim(src)
        For i As Integer = 1 To tgt.Length
            If Mid(tgt, i, 1) = vbTab Then
                Continue For
            Else
                ret = ret & Mid(tgt, i, 1)
            End If
        Next
        Return ret
    End Function
End Module
