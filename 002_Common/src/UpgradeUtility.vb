' Helpers that emulate VB6 byte-oriented string functions, plus resource, cursor, file, color-flag
' and outline-geometry utilities. The byte-length chain runs MidB to LeftB to LenB to
' IsOneByteChar: a character whose Asc value lies in 0..255 counts as one unit and any other
' counts as two. StrConv and StrConvBytes convert between .NET strings and code page 932, and
' GetSJisCodeBytes counts bytes through StrConvBytes. Every resource string lookup goes through
' the shared ResourceGetter.Instance. XY4_set fills the caller's arrays in place through the
' MathUtility line and arc helpers.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Windows
Imports Microsoft.Win32.SafeHandles

Public Module UpgradeUtility

    ''' <summary>
    ''' Returns the Asc code of the first character only; VB.Asc throws on an empty string.
    ''' </summary>
    Public Function AscB(ByRef Str As String) As Integer
        Return CInt(VB.Asc(Str))
    End Function

    Public Function ChrB(ByRef Value As Integer) As Char
        Return VB.Chr(Value)
    End Function

    ''' <summary>
    ''' 全角判定/半角判定
    ''' </summary>
    ''' <param name="myChar"></param>
    ''' <returns>True：半角、False：全角</returns>
    ''' <remarks></remarks>
    Private Function IsOneByteChar(ByRef myChar As Char) As Boolean
        ' VB.Asc returns the system code-page value, which falls outside 0..255 for double-byte
        ' characters, so that range decides the result.
        Dim Num As Integer = VB.Asc(myChar)

        If (-1 < Num) And (Num < 256) Then Return True

        Return False
    End Function

    '***************************************************
    'add start
    '概要：文字列長を返す（全角文字は２，半角文字は１として）
    '引数　Str:対象の文字列
    '***************************************************
    Public Function LenB(ByRef Str As String) As Integer
        ' Counts are in display units, not .NET chars, e.g. "あb" gives 2 + 1 = 3. A Nothing string
        ' has Len 0, so the loop is skipped and 0 is returned.
        Dim myLen As Integer = 0
        For n As Integer = 0 To VB.Len(Str) - 1
            If (IsOneByteChar(Str(n))) Then
                myLen = myLen + 1
            Else
                myLen = myLen + CInt(2)
            End If
        Next
        Return CInt(myLen)
    End Function

    '***************************************************
    'add start
    '概要：左からLength分の文字列を返す（全角文字は２，半角文字は１として）
    '引数　Str:対象の文字列 , Length:長さ
    '***************************************************
    Public Function LeftB(ByRef Str As String, ByVal Length As Integer) As String
        ' Whole characters are dropped from the right until the unit length fits, so a double-byte
        ' character is never split. For example, "あいb" with Length 3 has 5 units; trimming gives
        ' "あい" (4) and then "あ" (2), which is returned. A Length of 0 or less trims down to an
        ' empty string.
        LeftB = Str
        '左からLength分の文字列の長さが、Length分
        '以下であればそのまま返す。
        If (LenB(LeftB) <= Length) Then Exit Function

        Dim pos As Integer = VB.Len(LeftB)
        Do
            pos = pos - 1
            ' The exit test reads the trimmed value through the function-name variable, so each
            ' pass measures the shortened string.
            LeftB = VB.Left(LeftB, pos)
        Loop While (CInt(Length) < LenB(LeftB) And 0 < pos)
        '-------------------------------------------------------------------------------------------------------------------------
        '終了
        '-------------------------------------------------------------------------------------------------------------------------
    End Function
    '***************************************************
    'add end
    '***************************************************

    '***************************************************
    'add start
    '概要：文字列をコンバートする関数
    '***************************************************
    Public Function MidB(ByRef Str As String, ByVal Start As Integer, _
                       ByVal Length As Integer) As String
        Dim WorkStr As String


        ' Start is a 1-based character position, not a unit offset. Only Length is counted in
        ' units, by LeftB.
        WorkStr = VB.Mid(Str, Start, VB.Len(Str))

        MidB = LeftB(WorkStr, Length)
    End Function

    ''' <summary>
    ''' VB6エミュレートStrConv
    ''' </summary>
    ''' <remarks>2005.01.24 ADD START</remarks>
    ''' <seealso cref="StrConvBytes">byte配列を取得する場合</seealso>
    Public Function StrConv( _
          ByVal Str As String, _
          ByVal code As ConvCode) As String

        ' The values of ToUnicode and FromUnicode match VB6's vbUnicode and vbFromUnicode, so
        ' aliases such as SJIS and vbUnicode reach the same branches.
        Select Case code
            Case ConvCode.ToUnicode
                ' The string is encoded to code page 932 and decoded back into a string.
                ' Characters that code page 932 cannot hold come back as the encoder's replacement
                ' character.
                Dim shiftJis As Text.Encoding = _
                System.Text.Encoding.GetEncoding(932)

                Dim jisBytes As Byte() = _
                shiftJis.GetBytes(Str)

                Dim unicode As Text.Encoding = _
                System.Text.Encoding.Unicode

                Dim unicodeBytes As Byte() = _
                System.Text.Encoding.Convert(shiftJis, unicode, jisBytes)

                ' The char array is sized from GetCharCount so that GetChars fills it exactly.
                Dim unicodechars(unicode.GetCharCount(unicodeBytes, 0, _
                                                      unicodeBytes.Length) - 1) As Char

                unicode.GetChars(unicodeBytes, 0, unicodeBytes.Length, unicodechars, 0)

                Return New String(unicodechars)
            Case ConvCode.FromUnicode
                ' FromUnicode returns the input unchanged; the byte form comes from StrConvBytes.
                Return Str
            Case CType(VbStrConv.Uppercase, ConvCode), CType(VbStrConv.Wide, ConvCode)
                Return VB.StrConv(Str, CType(code, VbStrConv))
            Case Else
                ' Any other code shows a message box and returns Str unchanged.
                MsgBox("Out of Convert.")
        End Select

        Return Str
    End Function

    ''' <summary>
    ''' VB6エミュレートしたStrConvのbyte配列を取得する処理
    ''' <remarks>2005.01.25 ADD START</remarks>
    ''' </summary>
    ''' <remarks>リスト(58)、サブテキスト(45)の無駄な処理を代行</remarks>
    Public Function StrConvBytes( _
      ByVal Str As String, _
      ByVal code As ConvCode) As Byte()

        Select Case code
            ' Only FromUnicode is handled: Str is encoded as UTF-16 and then converted to code
            ' page 932 bytes, in which a double-byte character takes two bytes.
            Case UpgradeUtility.ConvCode.FromUnicode
                Dim shiftJis As Text.Encoding = _
                System.Text.Encoding.Unicode

                Dim jisBytes As Byte() = _
                shiftJis.GetBytes(Str)

                Dim unicode As Text.Encoding = _
                System.Text.Encoding.GetEncoding(932)

                Dim unicodeBytes As Byte() = _
                System.Text.Encoding.Convert(shiftJis, unicode, jisBytes)

                Return unicodeBytes

            Case Else
                ' For any other code, a message box is shown and Nothing is returned, so callers
                ' must pass FromUnicode.
                MsgBox("Use StrConv.")

        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' 漢字1文字を2文字として扱う文字列の長さを取得する
    ''' </summary>
    ''' <param name="Str">取得対象文字列</param>
    ''' <returns>漢字1文字を2文字として扱う文字列の長さを返す</returns>
    ''' <remarks>StrConvBytesによる代行処理</remarks>
    Public Function GetSJisCodeBytes(ByRef Str As String) As Short
        ' Because FromUnicode is always passed, bytes is not Nothing here. CShort throws if the
        ' count exceeds 32767.
        Dim bytes As Byte() = StrConvBytes(Str, ConvCode.FromUnicode)
        Return CShort(bytes.GetLength(0))
    End Function

    ''' <summary>
    ''' The aliases share values with their primary members, so a Select Case on either name takes
    ''' the same branch.
    ''' </summary>
    Public Enum ConvCode
        '2005.01.20 MOD START
        FromUnicode = &H80
        ToUnicode = &H40
        '2005.01.20 MOD END
        UpperCase = VbStrConv.Uppercase
        Wide = VbStrConv.Wide
        '// VB6 の定数名など
        vbUnicode = ToUnicode
        Unicode = ToUnicode
        vbFromUnicode = FromUnicode
        SJIS = FromUnicode
        vbUpperCase = UpperCase
    End Enum
    ''' <summary>
    ''' 文字列テーブルから文字列リソース取り出し
    ''' </summary>
    ''' <param name="index">リソースインデックス</param>
    ''' <returns>文字列リソース</returns>
    ''' <remarks>ResourcesGetString(index)でも取得可</remarks>
    Public Function ResourcesGetString(ByVal index As Integer) As String
        ' The resource string is used as a format string, so any {n} placeholders are filled from
        ' Obj in the overload below.
        Dim rg As ResourceGetter = ResourceGetter.Instance()
        Return rg.GetString(index)
    End Function

    ''' <summary>
    ''' 文字列テーブルから文字列リソース取り出し
    ''' </summary>
    ''' <param name="index">リソースインデックス</param>
    ''' <param name="Obj">挿入文字列</param>
    ''' <returns>文字列リソース</returns>
    Public Function ResourcesGetString(ByVal index As Integer, ByVal ParamArray Obj() As String) As String
        Dim rg As ResourceGetter = ResourceGetter.Instance()
        ' String.Format throws if the resource text refers to a placeholder index that Obj does
        ' not supply.
        Return String.Format(rg.GetString(index), Obj)
    End Function

    '**** 新方式
    ''' <summary>
    ''' 文字列テーブルから文字列リソース取り出し
    ''' </summary>
    ''' <param name="key">リソースキー</param>
    ''' <returns>文字列リソース</returns>
    ''' <remarks>.resxを使用する場合</remarks>
    Public Function ResXGetString(ByVal key As String) As String
        Dim rg As ResourceGetter = ResourceGetter.Instance()
        Return rg.GetStringX(key)
    End Function

    ''' <summary>
    ''' 文字列テーブルから文字列リソース取り出し
    ''' </summary>
    ''' <param name="key">リソースキー</param>
    ''' <param name="Obj">挿入文字列</param>
    ''' <returns>文字列リソース</returns>
    Public Function ResXGetString(ByVal key As String, ByVal ParamArray Obj() As String) As String
        Dim rg As ResourceGetter = ResourceGetter.Instance()
        ' Same as the key-only overload, with Obj filling the {n} placeholders of the .resx
        ' string.
        Return String.Format(rg.GetStringX(key), Obj)
    End Function

    ''' <summary>
    ''' ファイルダイアログフィルタ文字列取り出し
    ''' </summary>
    ''' <param name="index">リソースインデックス</param>
    ''' <returns>文字列リソース</returns>
    ''' <remarks></remarks>
    Public Function ResourcesGetFilter(ByVal index As Integer) As String
        Dim str As String = ResourcesGetString(index)
        ' Only one trailing "|" is removed, so the resulting filter has no empty final segment.
        If str.EndsWith("|") Then
            Return str.Remove(str.Length - 1, 1)
        Else
            Return str
        End If
    End Function

    ''' <summary>
    ''' 指定されたカーソルファイルをフォルダから取得する
    ''' </summary>
    ''' <param name="myCursor">カーソルファイル名</param>
    ''' <returns>カーソル</returns>
    ''' <remarks>フォルダ指定は変更可能</remarks>
    Public Function ResourcesGetCursor(ByRef myCursor As String) As System.Windows.Forms.Cursor
        ' EXE_DIR is joined with no separator added, so it must end with a path separator. If the
        ' cursor file is missing, the default cursor is returned instead of an exception being
        ' thrown.
        Dim path As String = PathUtility.EXE_DIR & "Resources\Cursors\" & myCursor
        Dim fi As New System.IO.FileInfo(path)
        If (fi.Exists = True) Then
            Return New System.Windows.Forms.Cursor(path)
        Else
            Return System.Windows.Forms.Cursors.Default
        End If
    End Function


    '2006.04.12 ADD START
    ''' <summary>
    ''' マウスポインターの種類を取得する
    ''' </summary>
    ''' <param name="mouse">VB6用の定数</param>
    ''' <returns>対応するカーソル</returns>
    ''' <remarks></remarks>
    Public Function ToCursor(ByVal mouse As Vb6Enum_MODULE.Vb6MousePointer) As System.Windows.Forms.Cursor
        ' VB6 pointers with no direct WinForms match are mapped as follows: VbCustom and unknown
        ' values fall back to Default, and VbIconPointer and VbSizePointer both become SizeAll.
        Select Case mouse
            Case Vb6Enum_MODULE.Vb6MousePointer.VbDefault : Return Cursors.Default
            Case Vb6Enum_MODULE.Vb6MousePointer.VbArrow : Return Cursors.Arrow
            Case Vb6Enum_MODULE.Vb6MousePointer.VbArrowQuestion : Return Cursors.Help
            Case Vb6Enum_MODULE.Vb6MousePointer.VbCrosshair : Return Cursors.Cross
            Case Vb6Enum_MODULE.Vb6MousePointer.VbCustom : Return Cursors.Default
            Case Vb6Enum_MODULE.Vb6MousePointer.VbHourglass : Return Cursors.WaitCursor
            Case Vb6Enum_MODULE.Vb6MousePointer.VbIbeam : Return Cursors.IBeam
            Case Vb6Enum_MODULE.Vb6MousePointer.VbIconPointer : Return Cursors.SizeAll
            Case Vb6Enum_MODULE.Vb6MousePointer.VbNoDrop : Return Cursors.No
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizeAll : Return Cursors.SizeAll
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizeNESW : Return Cursors.SizeNESW
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizeNS : Return Cursors.SizeNS
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizeNWSE : Return Cursors.SizeNWSE
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizePointer : Return Cursors.SizeAll
            Case Vb6Enum_MODULE.Vb6MousePointer.VbSizeWE : Return Cursors.SizeWE
            Case Vb6Enum_MODULE.Vb6MousePointer.VbUpArrow : Return Cursors.UpArrow
            Case Else : Return Cursors.Default
        End Select
    End Function
    '2006.04.12 ADD END

    '2006.10.18 ADD START
    ''' <summary>
    ''' ファイルが空かどうか調べる
    ''' </summary>
    ''' <param name="filename">ファイル名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FileIsEmpty(ByRef filename As String) As Boolean
        ' A missing file is reported as empty, the same as a zero-length file.
        Dim fi As New System.IO.FileInfo(filename)
        If fi.Exists = False Then
            Return True
        End If
        If fi.Length = 0 Then
            Return True
        End If
        Return False
    End Function
    '2006.10.18 ADD END

    '2006.11.22 ADD START
    ''' <summary>
    ''' パレット色コードを設定する
    ''' </summary>
    ''' <param name="rgb_Renamed">カラーの数値</param>
    ''' <returns>パレット色コード</returns>
    ''' <remarks>100番台</remarks>
    Public Function PaletteRGB(ByRef rgb_Renamed As Integer) As Integer
        ' Returns the value unchanged; no flag is added to palette colors.
        Return rgb_Renamed
    End Function

    ''' <summary>
    ''' サーマル色コードを設定する
    ''' </summary>
    ''' <param name="rgb_Renamed">カラーの数値</param>
    ''' <returns>サーマル色コード</returns>
    ''' <remarks>サーマル色を示すフラグ(&amp;H4000000)を立てる</remarks>
    Public Function ThermalRGB(ByRef rgb_Renamed As Integer) As Integer
        ' Sets bit &H4000000 on the color, so &HFF0000 becomes &H4FF0000. Applying it twice gives
        ' the same result.
        Return &H4000000 Or rgb_Renamed
    End Function
    '2006.11.22 ADD END

    '*********************************************************************************
    '機能：アウトラインポイント生成	(XY[],Ang[] を設定する)
    '引数：start			(I/ )開始点
    '	:end			(I/ )終了点
    '	:D			(I/ )オフセット
    '	:XY[]			(I/O)アウトラインポイント
    '			( 0, 1)	: 芯線開始点
    '			( 2, 3)	: 芯線開始点.end
    '			( 4, 5)	: アウトラインポイント開始点.st_fp
    '			( 6, 7)	: アウトラインポイント開始点.end_fp
    '	:Ang[]			(I/O)止水角／回転角
    '			(   0)	: 止水角.st
    '			(   1)	: 止水角.end
    '*********************************************************************************
    Public Sub XY4_set(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, _
                   ByRef D As Single, ByRef XY() As Double, ByRef Ang() As Double)
        Dim c1 As Double
        Dim i As Integer

        ' A segment shorter than 0.05 is treated as degenerate: all four points collapse to the
        ' start point and both angles become 0, so the offset helpers below are never called with
        ' it. XY needs at least 8 elements and Ang at least 2.
        c1 = MathUtility.GetOneLine(x1, y1, x2, y2)
        If c1 < 0.05 Then
            For i = 0 To 6 Step 2
                XY(i + 0) = x1
                XY(i + 1) = y1
            Next i
            Ang(0) = 0
            Ang(1) = 0
            Exit Sub
        End If
        If D < 0 Then
            ' D is ByRef, so clamping a negative offset to 0 also changes the caller's variable.
            D = 0
        End If
        ' The segment is copied twice so that each copy can be shifted by D separately: pair
        ' (0..3) with direction flag 0 and pair (4..7) with flag 1.
        XY(0) = x1 : XY(1) = y1
        XY(2) = x2 : XY(3) = y2
        XY(4) = x1 : XY(5) = y1
        XY(6) = x2 : XY(7) = y2
        MathUtility.MoveLine(XY(0), XY(1), XY(2), XY(3), D, 0)
        MathUtility.MoveLine(XY(4), XY(5), XY(6), XY(7), D, 1)
        ' The angles are computed around the original start point with radius D, from the two
        ' shifted start points.
        MathUtility.GetArcAngle(x1, y1, D, XY(0), XY(1), XY(4), XY(5), Ang(0), Ang(1))
    End Sub

    Public Sub XY4_setR(ByVal cx As Double, ByVal cy As Double, ByVal r As Double, _
                    ByVal D As Double, ByRef XYL() As Double, ByRef Ang() As Double)
        ' Writes the center and the radius reduced by D into XYL(0..2). Ang is not touched, and
        ' XYL needs at least 3 elements.
        XYL(0) = cx : XYL(1) = cy
        XYL(2) = r - D
    End Sub

    '*********************************************************************************
    '機能：座標を角度回転する
    '引数：cx,cy	(I/ )回転中心
    '	:Fx,Fy	(I/O)Rx,Ry	変換点
    '	:ca,sa		cos(ang), sin(ang)
    'RET：	なし
    '*********************************************************************************
    Public Sub RotatePoint(ByVal cx As Double, ByVal cy As Double, ByRef Fx As Double, ByRef Fy As Double, ByVal ca As Double, ByVal sa As Double)
        Dim bx As Double
        Dim by As Double

        ' The point is rotated about (cx, cy) using precomputed cos and sin. For example, center
        ' (0,0), point (1,0), ca=0 and sa=1 give (0,1).
        bx = Fx - cx
        by = Fy - cy
        Fx = cx + (bx * ca) - (by * sa)
        Fy = cy + (bx * sa) + (by * ca)
    End Sub

    ''' <summary>
    ''' Assigned as a ListView sorter, it orders items by the text of a single column. Column 0 is
    ''' the item's own text.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Both arguments must be ListViewItem and must have at least col+1 subitems, or the
            ' cast or index throws. String.Compare here is culture-sensitive.
            Return String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
        End Function
    End Class 'ListViewItemComparer

End Module 'UpgradeUtility
