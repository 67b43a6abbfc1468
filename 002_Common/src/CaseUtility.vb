''' <summary>
''' Checks numbers against inclusive ranges, tests whether a value is in a ParamArray list, packs
''' flags into bits, finds a maximum, tests numeric text, and compares TFDATA records. Both TFDATA
''' comparisons grade their result the same way. Geometry and identity fields are checked first, and
''' any difference returns -1. Then flg, RID, HZOK and DCD are checked in that order, and the first
''' difference returns 1, 2, 3 or 4, while 0 means a full match. SEqualTFDT uses a looser tolerance,
''' accepts reversed endpoints, and adds result 5 for a type 1 record compared with a type 2 record.
''' </summary>
Public Module CaseUtility
    '⇒＜summary＞整数比較Ｆ
    '　２つの整数型同士の比較
    '＜/summary＞
    '＜argument＞Source:整数  Min:範囲の最小値  Max:範囲の最大値＜/argument＞
    '＜return>True/False＜/return>
    Public Function Range(ByVal Source As Integer, ByVal Min As Integer, ByVal Max As Integer) As Boolean
        ' Both bounds are inclusive, so Range(5, 1, 5) is True; if Min is greater than Max, no
        ' Source satisfies both sides and the result is False.
        If ((Min <= Source) And (Source <= Max)) Then
            Return True
        End If
        Return False
    End Function

    '⇒＜summary＞整数比較Ｆ
    '　浮動小数点と範囲の整数のとの比較
    '＜/summary＞
    '＜argument＞Source:浮動小数点数  Min:範囲の最小値（整数）  Max:範囲の最大値（整数）＜/argument＞
    '＜return>True/False＜/return>
    Public Function Range(ByVal Source As Single, ByVal Min As Integer, ByVal Max As Integer) As Boolean
        ' Min and Max are widened to Single for the comparison, so Range(2.5F, 1, 3) is True and
        ' Range(3.01F, 1, 3) is False.
        If ((Min <= Source) And (Source <= Max)) Then
            Return True
        End If
        Return False
    End Function

    '⇒＜summary＞浮動小数点数比較Ｆ
    '　３つの浮動小数点数同士の比較
    '＜/summary＞
    '＜argument＞Source:整数  Min:範囲の最小値  Max:範囲の最大値＜/argument＞
    '＜return>True/False＜/return>
    Public Function Range(ByVal Source As Double, ByVal Min As Double, ByVal Max As Double) As Boolean
        ' A NaN Source or bound makes both comparisons false, so the result is False.
        If ((Min <= Source) And (Source <= Max)) Then
            Return True
        End If
        Return False
    End Function

    '⇒＜summary＞整数範囲検査Ｆ
    '　３つの小整数(16bit)同士の範囲検査
    '＜/summary＞
    '＜argument＞Source:整数  Min:範囲の最小値  Max:範囲の最大値＜/argument＞
    '＜return>True/False＜/return>
    Public Function Range(ByVal Source As Short, ByVal Min As Short, ByVal Max As Short) As Boolean
        If (Min <= Source) And (Source <= Max) Then
            Return True
        End If
        Return False
    End Function

    '⇒＜summary＞整数範囲検査Ｆ
    '　３つの小整数(8bit)同士の範囲検査
    '＜/summary＞
    '＜argument＞Source:整数  Min:範囲の最小値  Max:範囲の最大値＜/argument＞
    '＜return>True/False＜/return>
    Public Function Range(ByVal Source As Byte, ByVal Min As Byte, ByVal Max As Byte) As Boolean
        ' Byte is unsigned, so a Min of 0 excludes nothing on the low side and only the Max test
        ' can fail.
        If (Min <= Source) And (Source <= Max) Then
            Return True
        End If
        Return False
    End Function

    Function Big(ByVal ParamArray values() As Integer) As Integer
        ' Max is the LINQ extension; calling Big with no arguments gives an empty array, on which
        ' Max throws InvalidOperationException.
        Return values.Max
    End Function

    Function SetFlag(ByVal ParamArray Bits() As Integer) As Integer
        Dim lp = 0
        Dim dat = 1

        ' Argument i sets bit i whenever it is nonzero, whatever its value: SetFlag(1, 0, 5) gives
        ' 1 + 0 + 4 = 5, and SetFlag(0, 0, 0, 7) gives 8.
        For i As Integer = 0 To Bits.Length - 1
            lp += IIf(Bits(i) = 0, 0, 1) * dat
            dat = dat << 1
        Next
        Return lp
    End Function

    '⇒<summary>
    '　TFDATA中のFLOATタイプのデータを等価比較する
    '<param Name="D1">比較するTFDATA１</param>
    '<param Name="D2">比較するTFDATA２</param>
    '<return>0:一致、-1:不一致</return>
    Function EqualTFDT(ByVal D1 As TFDATA_MODULE.TFDATA, ByVal D2 As TFDATA_MODULE.TFDATA) As Short
        Dim cd As Short = 0
        Dim KSTP As Double

        '--------------------------------------------------------------------------------
        '　KSTPの設定	
        '--------------------------------------------------------------------------------
        KSTP = 1.0E-15

        '	属性チェック()
        If D1.typ <> D2.typ Then Return -1

        '	配列長チェック
        If D1.R_GetLength() <> D2.R_GetLength() Then Return -1

        '	パラメータ
        For q = 0 To D1.R_GetLength() - 1
            ' Each element must agree within an absolute 1.0E-15, which is close to exact: 1.0
            ' against 1.0 + 1.0E-14 already returns -1. Type and length have matched by now, so
            ' both indexes are valid.
            If Math.Abs(D1(q) - D2(q)) > KSTP Then Return -1
        Next
        If D1.L <> D2.L Then Return -1
        If D1.GNO <> D2.GNO Then Return -1
        If D1.IID <> D2.IID Then Return -1
        If D1.POJ <> D2.POJ Then Return -1
        '----->20080129 1/31ﾃﾞﾊﾞｯｸﾞ時 追加
        If D1.SGN <> D2.SGN Then Return -1
        '<-----
        If D1.Lzok <> D2.Lzok Then Return -1

        If D1.psg <> D2.psg Then Return -1

        '	以下、属性判定

        If D1.flg <> D2.flg Then Return 1
        ' Only the first differing attribute is reported, so records that differ in both flg and
        ' DCD return 1.
        If D1.RID <> D2.RID Then Return 2
        If D1.HZOK <> D2.HZOK Then Return 3
        If D1.DCD <> D2.DCD Then Return 4

        Return 0
    End Function

    '⇒<summary>
    '　TFDATA中のFLOATタイプのデータを等価比較する(結線用)
    '<param Name="D1">比較するTFDATA１</param>
    '<param Name="D2">比較するTFDATA２</param>
    '<return>0:一致、-1:不一致</return>
    Function SEqualTFDT(ByVal D1 As TFDATA_MODULE.TFDATA, ByVal D2 As TFDATA_MODULE.TFDATA) As Short
        Dim cd As Short = 0
        Dim KSTP As Double
        Dim ck1 As Boolean
        Dim ck2 As Boolean


        '--------------------------------------------------------------------------------
        '　KSTPの設定	
        '--------------------------------------------------------------------------------
        KSTP = 0.0001

        '	属性チェック()
        If D1.typ <> D2.typ Then
            '2020/02/03 追加
            '開始点終端点が違う場合
            If D1.typ = 1 And D2.typ = 2 Then
                ' Only type 1 against type 2 is accepted here; the reverse order returns -1. D2's
                ' point (elements 0 and 1) is tested against D1's first point for ck1 and against
                ' D1's second point (elements 2 and 3) for ck2.
                ck1 = True : ck2 = True
                If Math.Abs(D1(0) - D2(0)) > KSTP Then ck1 = False
                If Math.Abs(D1(1) - D2(1)) > KSTP Then ck1 = False
                If Math.Abs(D1(2) - D2(0)) > KSTP Then ck2 = False
                If Math.Abs(D1(3) - D2(1)) > KSTP Then ck2 = False
                If Not ck1 And Not ck2 Then Return -1

                ' A match at either end returns 5 at once, skipping the length, L, GNO and all
                ' later checks. Example: D1 = (0, 0, 10, 0) and D2 = (10, 0) fail ck1 but pass
                ' ck2, giving 5.
                Return 5
            Else
                Return -1
            End If
        End If

        '	配列長チェック
        If D1.R_GetLength() <> D2.R_GetLength() Then Return -1

        '	パラメータ
        If D1.typ = 1 Then '円弧の場合、開始点終端点が入れ替わっている可能性あり
            ' Two type 1 records pass if their elements match either in order or with the first
            ' four swapped as pairs (0↔2, 1↔3). The swapped test looks only at elements 0 to 3, so
            ' D1 = (0, 0, 10, 0, 5) and D2 = (10, 0, 0, 0, 7) pass even though element 4 differs.
            Dim ckDat1 As Boolean = True
            Dim ckDat2 As Boolean = True
            For q = 0 To D1.R_GetLength() - 1
                If Math.Abs(D1(q) - D2(q)) > KSTP Then ckDat1 = False
            Next
            If Math.Abs(D1(0) - D2(2)) > KSTP Then ckDat2 = False
            If Math.Abs(D1(1) - D2(3)) > KSTP Then ckDat2 = False
            If Math.Abs(D1(2) - D2(0)) > KSTP Then ckDat2 = False
            If Math.Abs(D1(3) - D2(1)) > KSTP Then ckDat2 = False
            If Not ckDat1 And Not ckDat2 Then Return -1
        Else
            For q = 0 To D1.R_GetLength() - 1
                If Math.Abs(D1(q) - D2(q)) > KSTP Then Return -1
            Next

        End If
        ' SGN is not compared in this variant, unlike EqualTFDT, so records that differ only in
        ' SGN can still return 0 here.
        If D1.L <> D2.L Then Return -1

        If D1.GNO <> D2.GNO Then Return -1
        If D1.IID <> D2.IID Then Return -1
        If D1.POJ <> D2.POJ Then Return -1

        If D1.Lzok <> D2.Lzok Then Return -1

        If D1.psg <> D2.psg Then Return -1


        '	以下、属性判定

        If D1.flg <> D2.flg Then Return 1
        If D1.RID <> D2.RID Then Return 2
        If D1.HZOK <> D2.HZOK Then Return 3
        If D1.DCD <> D2.DCD Then Return 4

        Return 0
    End Function


    ''' <summary>検索(バイト数値)</summary>
    ''' <param name="Source">探す値(Byte型)</param>
    ''' <param name="Target">配列変数(Byte型の複数個可)</param>
    ''' <returns>Boolean True/False</returns>
    Function SearchEqual(ByVal Source As Byte, ByVal ParamArray Target() As Byte) As Boolean
        ' Array.IndexOf uses the type's default equality, so matching is exact with no tolerance,
        ' and an empty Target list returns False.
        If Array.IndexOf(Target, Source) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>検索(小整数値)</summary>
    ''' <param name="Source">探す値(short型)</param>
    ''' <param name="Target">配列変数(short型の複数個可)</param>
    ''' <returns>Boolean True/False</returns>
    Function SearchEqual(ByVal Source As Short, ByVal ParamArray Target() As Short) As Boolean
        If Array.IndexOf(Target, Source) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>検索(整数値)</summary>
    ''' <param name="Source">探す値(int型)</param>
    ''' <param name="Target">配列変数(int型の複数個可)</param>
    ''' <returns>Boolean True/False</returns>
    Function SearchEqual(ByVal Source As Integer, ByVal ParamArray Target() As Integer) As Boolean
        If Array.IndexOf(Target, Source) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>検索(浮動小数点)</summary>
    ''' <param name="Source">探す値(float型)</param>
    ''' <param name="Target">配列変数(float型の複数個可)</param>
    ''' <returns>Boolean True/False</returns>
    Function SearchEqual(ByVal Source As Single, ByVal ParamArray Target() As Single) As Boolean
        If Array.IndexOf(Target, Source) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>検索(文字列)</summary>
    ''' <param name="Source">探す値(string型)</param>
    ''' <param name="Target">配列変数(string型の複数個可)</param>
    ''' <returns>Boolean True/False</returns>
    Function SearchEqual(ByVal Source As String, ByVal ParamArray Target() As String) As Boolean
        ' String matching is ordinal and case-sensitive, so "abc" does not match "ABC".
        If Array.IndexOf(Target, Source) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    '  IF文の複雑な条件文の場合、1文字の比較は条件に含めないで別クラスとする
    ''' <summary>
    ''' ⇒<summary>IF文の複雑な条件文の場合、1文字の比較は条件に含めないで別クラスとする</summary>
    ''' </summary>
    ''' <param name="Source">比較する文字({char型})</param>
    ''' <param name="Target">比較される文字列(string配列の複数個可)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CompChr(ByVal Source As Char, ByVal ParamArray Target() As String) As Boolean
        ' Source becomes a one-character string before the search, so CompChr("A"c, "A", "B") is
        ' True, while a Target entry of two or more characters, such as "AB", can never match.
        If Array.IndexOf(Target, Source.ToString()) = -1 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' ⇒<summary>数値列チェック（文字列　⇒　数値）[2013/08/29]</summary>
    ''' </summary>
    ''' <param name="stTarget">判定する対象(string型)</param>
    ''' <returns>Boolean True/False</returns>
    ''' <remarks></remarks>
    Function IsNumeric(ByVal stTarget As String) As Boolean
        ' NumberStyles.Any with a Nothing provider parses under the current culture and accepts
        ' signs, parentheses, currency symbols, thousands separators, exponents and surrounding
        ' white space. Text like "(1,000)" therefore passes where the culture uses those symbols.
        ' The parsed value is discarded, and a Nothing string returns False.
        Return Double.TryParse(stTarget, Globalization.NumberStyles.Any, Nothing, Nothing)
    End Function
    '
    ' 2013/08/29 MarumeConversionで必要
    ' Strings.IsNumeric()やOKWebToolsのNumeric()で変換不具合あり
    '
    ''' <summary>
    ''' ⇒<summary>数値列チェック（オブジェクト　⇒　数値）[2013/08/29]</summary>
    ''' </summary>
    ''' <param name="oTarget">判定する対象(object型)</param>
    ''' <returns>Boolean True/False</returns>
    ''' <remarks></remarks>
    Function IsNumeric(ByVal oTarget As Object) As Boolean
        ' The argument must not be Nothing, since ToString is called on it; the String overload
        ' then judges its text.
        Return IsNumeric(oTarget.ToString)
    End Function
End Module
