' Defines the shared record types, enumerations and small helpers that the rest of this
' printed-circuit-board program passes around. They cover figure kinds and layer numbers,
' coordinate, line and rectangle records, and fixed-length byte and string buffers laid out for
' marshalling. Some tables write themselves to a BinaryWriter and read back from a BinaryReader.
' Structures that carry arrays start with those arrays set to Nothing, so Initialize must run
' before the arrays are indexed. Load methods rely on nested records reading in the same field
' order their Save writes. Clone differs by type: some return a boxed copy of Me that shares any
' array references, while others build fresh arrays and copy entry by entry.
Option Strict Off
Option Explicit On
Imports System.Text
''' <summary>
''' Being a Module, every type declared here is reachable from the rest of the program without
''' qualifying it by the module name.
''' </summary>
Public Module Structures_MODULE
    ''' <summary>
    ''' Members without an explicit value number upward from 非図形 = 0, so 直線 is 1, 円 is 3, ランド is 13
    ''' and 子基板 is 23. Inserting a member in the middle shifts every later value and every alias
    ''' bound to those members, which would change any codes already stored or compared elsewhere.
    ''' </summary>
    Public Enum DataType As Integer
        非図形 = 0
        直線
        フラッシュ
        円
        円弧１
        円弧２
        文字１
        文字２
        矩形
        輪郭打抜線
        輪郭円
        チェック穴
        長穴
        ランド
        パッド
        端角直線
        端子
        配置部品
        繰り返しランド
        繰り返しパッド
        Xスケール
        Yスケール
        繰り返し端子
        子基板
        '// 選択データ (PData.TYP) での呼び名
        LIN_ = 直線
        ''' <summary>
        ''' Each name from here on takes the value of the member it names, so several names share
        ''' one number. EPL_ and MMM both equal ランド (13), so Select Case cannot tell them apart, and
        ''' Enum.ToString on a shared value may return any one of its names.
        ''' </summary>
        TYPE_HOLE = フラッシュ
        CIR_ = 円
        CCC = 円
        ARC_ = 円弧１
        III = 円弧１
        EAR_ = 円弧２
        STR_ = 文字１
        FFF = 文字１
        SYM_ = 文字２
        PTR_ = 輪郭円
        DDD = 輪郭円
        EPL_ = ランド
        MMM = ランド
        PPOS = パッド
        PP_ = 配置部品
        KKK = 配置部品
        PPOSE = 繰り返しパッド
        ''' <summary>
        ''' MATU and HANA are set explicitly to 95 and 96, far past the sequential range that ends
        ''' at 23, so appending members to that range does not reach them.
        ''' </summary>
        MATU = 95       ' TF_IX(278) の点
        HANA = 96       ' TF_IX(279) の点
    End Enum
    ''' <summary>
    ''' Supplies a fixed display window through IDspParam. The plain getters and their Zoom
    ''' counterparts return the same stored fields, so a caller asking for the zoomed view gets the
    ''' unzoomed one. col is held here but not exposed by any interface method.
    ''' </summary>
    Public Structure DspDrc
        Implements IDspParam
        Dim XC, YC As Single
        Dim xmin As Single
        Dim ymin As Single
        Dim xmax As Single
        Dim ymax As Single
        Dim dot1 As Single
        Dim draw_mode As Single
        Dim col As Int32

        ''' <summary>
        ''' Returns the constant 1 whatever the fields hold, so this record always reports itself as
        ''' displayable to IDspParam callers.
        ''' </summary>
        Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
            Return 1
        End Function

        Function GetDot() As Single Implements IDspParam.GetDot
            Return dot1
        End Function

        Function GetXc() As Single Implements IDspParam.GetXc
            Return XC
        End Function

        Function GetXmax() As Single Implements IDspParam.GetXmax
            Return xmax
        End Function

        Function GetXmin() As Single Implements IDspParam.GetXmin
            Return xmin
        End Function

        Function GetYc() As Single Implements IDspParam.GetYc
            Return YC
        End Function

        Function GetYmax() As Single Implements IDspParam.GetYmax
            Return ymax
        End Function

        Function GetYmin() As Single Implements IDspParam.GetYmin
            Return ymin
        End Function

        ''' <summary>
        ''' Every Zoom getter reuses the unzoomed field: dot1, XC, YC and the four bounds serve both
        ''' views.
        ''' </summary>
        Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
            Return dot1
        End Function

        Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
            Return XC
        End Function

        Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
            Return xmax
        End Function

        Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
            Return xmin
        End Function

        Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
            Return YC
        End Function

        Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
            Return ymax
        End Function

        Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
            Return ymin
        End Function

        ''' <summary>
        ''' CType narrows the stored Single to the enum through an Integer conversion that rounds,
        ''' with ties going to the even neighbour: 13.4 gives 13 and 2.5 gives 2. A number outside
        ''' the defined members still converts without error and yields an unnamed enum value.
        ''' </summary>
        Function GetDrawMode() As Vb6DrawMode Implements IDspParam.GetDrawMode
            Return CType(draw_mode, Vb6DrawMode)
        End Function
    End Structure
    ''' <summary>
    ''' Clone returns Me, which boxes a copy of the structure; with a single Int32 inside, that copy
    ''' is complete.
    ''' </summary>
    Public Structure NColTbl
        Implements System.ICloneable
        Dim col As Int32
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function
    End Structure
    ''' <summary>
    ''' Maps IDspParam exactly as DspDrc does and adds draw_type and a 64-bit mask. Neither
    ''' addition, nor col, is reachable through the interface, so code that needs them must read the
    ''' fields directly.
    ''' </summary>
    Public Structure DspDrc2
        Implements IDspParam
        Dim XC, YC As Single
        Dim xmin As Single
        Dim ymin As Single
        Dim xmax As Single
        Dim ymax As Single
        Dim dot1 As Single
        Dim draw_mode As Single
        Dim col As Int32
        Dim draw_type As Single
        Dim mask As Mask64

        Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
            Return 1
        End Function

        Function GetDot() As Single Implements IDspParam.GetDot
            Return dot1
        End Function

        Function GetXc() As Single Implements IDspParam.GetXc
            Return XC
        End Function

        Function GetXmax() As Single Implements IDspParam.GetXmax
            Return xmax
        End Function

        Function GetXmin() As Single Implements IDspParam.GetXmin
            Return xmin
        End Function

        Function GetYc() As Single Implements IDspParam.GetYc
            Return YC
        End Function

        Function GetYmax() As Single Implements IDspParam.GetYmax
            Return ymax
        End Function

        Function GetYmin() As Single Implements IDspParam.GetYmin
            Return ymin
        End Function

        Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
            Return dot1
        End Function

        Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
            Return XC
        End Function

        Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
            Return xmax
        End Function

        Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
            Return xmin
        End Function

        Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
            Return YC
        End Function

        Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
            Return ymax
        End Function

        Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
            Return ymin
        End Function

        Function GetDrawMode() As Vb6DrawMode Implements IDspParam.GetDrawMode
            Return CType(draw_mode, Vb6DrawMode)
        End Function
    End Structure
    ''' <summary>
    ''' Buffers of fixed length for marshalling by value: 10 Doubles, 68 Integers and 64 bytes. In a
    ''' fresh instance all three arrays are Nothing until Initialize allocates them, so the string
    ''' helpers below fail on an uninitialized value.
    ''' </summary>
    Public Structure DataFld
        Implements IFixedArrayInterface


        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10), VBFixedArray(9)> Public rno() As Double
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=68), VBFixedArray(67)> Public INO() As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64), VBFixedArray(63)> Public Cno() As Byte

        '初期化
        Private Const Cno_Size As Int32 = 63
        ''' <summary>
        ''' Upper bounds 9, 67 and Cno_Size (63) give 10, 68 and 64 entries, matching each
        ''' SizeConst. ReDim discards previous contents, so calling Initialize again clears the
        ''' record.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim rno(9)
            ReDim INO(67)
            ReDim Cno(Cno_Size)
        End Sub
        '文字列
        Public Function Cno_GetString() As String
            ' The character buffer starts with 64 slots, because Cno_GetLength() returns the upper
            ' bound 63. The first 0 byte ends the text and the buffer is cut to the characters
            ' before it: bytes 65, 66, 0 give "AB". With no 0 byte, all 64 characters are kept.
            ' Each byte goes through Chr on its own, so multi-byte characters are not reassembled.
            Dim retstr(Cno_GetLength()) As Char
            For i As Int32 = 0 To Cno_GetLength()
                If Cno(i) = 0 Then
                    ' i - 1 + 1 is just i, the number of characters before the terminator; a 0 in
                    ' the first byte yields an empty string.
                    Array.Resize(retstr, i - 1 + 1)
                    Exit For
                End If
                retstr(i) = Chr(Cno(i))
            Next
            Return New String(retstr)
        End Function
        ''' <summary>
        ''' The loop reads Chars(0) to Chars(63), so it relies on StringUtility.FixedByte returning
        ''' at least 64 characters. str is only copied into a local and is never written back,
        ''' despite being ByRef.
        ''' </summary>
        Public Sub Cno_SetString(ByRef str As String)
            'mStrに固定長文字列をセット
            Dim zero_padding_string As String = str
            zero_padding_string = StringUtility.FixedByte(zero_padding_string, 64)
            For i As Int32 = 0 To Cno_GetLength()
                ' Asc gives the character code in the current code page. CByte throws an
                ' OverflowException for any code outside 0 to 255, which a double-byte character
                ' produces.
                Cno(i) = CByte(Asc(zero_padding_string.Chars(i)))
                ' Every space becomes 0, not only trailing padding. Cno_GetString stops at the
                ' first 0, so "A B" reads back as "A".
                If zero_padding_string(i) = " "c Then
                    Cno(i) = 0
                End If
            Next
        End Sub
        ''' <summary>
        ''' Returns the upper bound 63, not the element count 64; callers loop with it inclusively,
        ''' as in 0 To Cno_GetLength().
        ''' </summary>
        Public Function Cno_GetLength() As Int32
            Return Cno_Size
        End Function
    End Structure
    ''' <summary>
    ''' Same buffer shape as DataFld (10 Doubles, 68 Integers, 64 bytes), plus helpers that read c
    ''' as zero-terminated text.
    ''' </summary>
    Public Structure PUB1
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10), VBFixedArray(9)> Public R() As Double
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=68), VBFixedArray(67)> Public L() As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64), VBFixedArray(63)> Public c() As Byte

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim R(9)
            ReDim L(67)
            ReDim c(63)
        End Sub


        ''' <summary>
        ''' The index of the first 0 byte equals the text length: bytes 72, 73, 0 give 2. -1 means
        ''' none of the 64 bytes is zero, so check the result before using it as a count.
        ''' </summary>
        Public Function c_Length() As Integer
            Dim i As Int32
            For i = 0 To 63
                If c(i) = 0 Then
                    Return i
                End If
            Next
            Return -1
        End Function
        ''' <summary>
        ''' Converts byte by byte through Chr up to the first 0, so it matches what c_Length counts.
        ''' Unlike cU_String, it does not decode multi-byte sequences, and it keeps leading and
        ''' trailing spaces.
        ''' </summary>
        Public Function c_String() As String
            Dim stmp As String
            stmp = ""
            For i As Int32 = 0 To 63
                If c(i) = 0 Then
                    Exit For
                End If
                stmp &= Chr(c(i))
            Next
            Return stmp
        End Function
        ''' <summary>
        ''' Decodes all 64 bytes at once with Encoding.Default, the system ANSI code page on .NET
        ''' Framework, then trims spaces and NULs from both ends only. A NUL in the middle survives:
        ''' bytes 65, 0, 66 followed by zeros give a three-character string, whereas c_String
        ''' returns "A".
        ''' </summary>
        Public Function cU_String() As String
            Dim retSTr As String = ""
            Dim iso As Encoding
            iso = Encoding.Default
            retSTr = iso.GetString(c)
            '空白や"\0"削除
            Return retSTr.Trim(" "c, ControlChars.NullChar)
        End Function
    End Structure
    ''' <summary>
    ''' Only p is an array, so Initialize gives it 10 entries and leaves m as it was.
    ''' </summary>
    Public Structure DEB1
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10), VBFixedArray(9)> Public p() As Double
        Public m As Integer

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim p(9)
        End Sub

    End Structure
    ''' <summary>
    ''' Two corner points in Single precision with no ordering enforced. Width and Height turn
    ''' negative when the second corner lies before the first: x1 = 5 and x2 = 2 give Width -3.
    ''' </summary>
    Public Structure PtP_RectF
        Public x1 As Single
        Public y1 As Single
        Public x2 As Single
        Public y2 As Single

        Public Sub New(ByVal _x1 As Single, ByVal _y1 As Single, ByVal _x2 As Single, ByVal _y2 As Single)
            x1 = _x1
            y1 = _y1
            x2 = _x2
            y2 = _y2
        End Sub

        ''' <returns>幅</returns>
        Public ReadOnly Property Width() As Double
            Get
                Width = (x2 - x1)
            End Get
        End Property

        ''' <returns>高さ</returns>
        Public ReadOnly Property Height() As Double
            Get
                Height = (y2 - y1)
            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Double-precision rectangle with a flag and helpers to set, read and shift the corners. The
    ''' corners are kept as given, never sorted into minimum and maximum.
    ''' </summary>
    Public Structure PtP_Rect
        ''' <summary>
        ''' SetRect, GetRect, GetBox and AddRect never touch this field; only the flg property reads
        ''' or writes it.
        ''' </summary>
        Private _flg As Boolean
        Public x1 As Double
        Public y1 As Double
        Public x2 As Double
        Public y2 As Double
        Public Property flg() As Boolean
            Get
                Return _flg
            End Get
            Set(ByVal value As Boolean)
                _flg = value
            End Set
        End Property

        ''' <summary>
        ''' 四角の座標を書き込む
        ''' </summary>
        ''' <param name="_x1">起点ｘ</param>
        ''' <param name="_y1">起点ｙ</param>
        ''' <param name="_x2">終点ｘ</param>
        ''' <param name="_y2">終点ｙ</param>
        Public Sub SetRect(ByVal _x1 As Double, ByVal _y1 As Double, ByVal _x2 As Double, ByVal _y2 As Double)
            x1 = _x1
            y1 = _y1
            x2 = _x2
            y2 = _y2
        End Sub
        ''' <summary>
        ''' 四角の座標を取り出す
        ''' </summary>
        ''' <param name="_x1">起点ｘ</param>
        ''' <param name="_y1">起点ｙ</param>
        ''' <param name="_x2">終点ｘ</param>
        ''' <param name="_y2">終点ｙ</param>
        Public Sub GetRect(ByRef _x1 As Double, ByRef _y1 As Double, ByRef _x2 As Double, ByRef _y2 As Double)
            _x1 = x1
            _y1 = y1
            _x2 = x2
            _y2 = y2
        End Sub
        ''' <summary>
        ''' 四角の座標を取り出す
        ''' </summary>
        ''' <param name="Rect">四角データ</param>
        Public Sub GetRect(ByRef Rect As PtP_Rect)
            Rect.x1 = x1
            Rect.y1 = y1
            Rect.x2 = x2
            Rect.y2 = y2
        End Sub
        ''' <summary>
        ''' 四角の箱を取り出す
        ''' </summary>
        ''' <param name="_x1">起点ｘ</param>
        ''' <param name="_y1">起点ｙ</param>
        ''' <param name="_x2">幅</param>
        ''' <param name="_y2">高さ</param>
        Public Sub GetBox(ByRef _x1 As Double, ByRef _y1 As Double, ByRef _x2 As Double, ByRef _y2 As Double)
            _x1 = x1
            _y1 = y1
            _x2 = Width
            _y2 = Height
        End Sub
        ''' <summary>
        ''' Adds each argument to its own coordinate. (d, e, d, e) moves the rectangle, while (0, 0,
        ''' d, e) stretches it from the first corner. For example, (0, 0)-(2, 2) plus (1, 1, 3, 3)
        ''' gives (1, 1)-(5, 5).
        ''' </summary>
        Public Sub AddRect(ByVal _x1 As Double, ByVal _y1 As Double, ByVal _x2 As Double, ByVal _y2 As Double)
            x1 += _x1
            y1 += _y1
            x2 += _x2
            y2 += _y2
        End Sub

        ''' <returns>幅</returns>
        ReadOnly Property Width() As Double
            Get
                Width = (x2 - x1)
            End Get
        End Property

        ''' <returns>高さ</returns>
        ReadOnly Property Height() As Double
            Get
                Height = (y2 - y1)
            End Get
        End Property

    End Structure
    ''' <summary>
    ''' SetPoint writes the flag and both coordinates together, so a caller cannot update the
    ''' position while leaving a stale Flg by mistake.
    ''' </summary>
    Public Structure PointData
        Dim Flg As Boolean
        Dim CX As Double 'CX座標
        Dim CY As Double 'CY座標
        Public Sub SetPoint(ByVal _flg As Boolean, ByVal X As Double, ByVal Y As Double)
            Flg = _flg
            CX = X
            CY = Y
        End Sub
    End Structure

    ''' <summary>
    ''' Endpoints are Doubles, with a Single-precision value r backed by pr. SetData and the first
    ''' constructor treat r apart from the coordinates, using Single.MinValue to mean "leave it
    ''' alone".
    ''' </summary>
    Public Structure LineData
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim pr As Single
        Public Property r() As Single
            Get
                Return pr
            End Get
            Set(ByVal value As Single)
                pr = value
            End Set
        End Property
        ''' <summary>
        ''' Moves each coordinate by its own amount and r by _R, which defaults to 0. A call with
        ''' only four values therefore moves or stretches the line and keeps r.
        ''' </summary>
        Public Sub Add(ByVal _x1 As Double, ByVal _y1 As Double, ByVal _x2 As Double, ByVal _y2 As Double, Optional ByVal _R As Single = 0)
            x1 += _x1
            y1 += _y1
            x2 += _x2
            y2 += _y2
            r += _R
        End Sub
        ''' <summary>
        ''' _r is Optional ByRef; when a caller leaves it out, the value is written to a temporary
        ''' and discarded.
        ''' </summary>
        Public Sub GetData(ByRef _x1 As Double, ByRef _y1 As Double, ByRef _x2 As Double, ByRef _y2 As Double, Optional ByRef _r As Single = 0)
            _x1 = x1
            _y1 = y1
            _x2 = x2
            _y2 = y2
            _r = r
        End Sub

        ''' <summary>
        ''' Single.MinValue is the "not given" sentinel, so r keeps its previous value when _r is
        ''' omitted; as a result, Single.MinValue itself can never be stored through this method.
        ''' The parameters are ByRef, but literals still work because VB passes them through
        ''' temporaries.
        ''' </summary>
        Public Sub SetData(ByRef _x1 As Double, ByRef _y1 As Double, ByRef _x2 As Double, ByRef _y2 As Double, Optional ByRef _r As Single = Single.MinValue)
            x1 = _x1
            y1 = _y1
            x2 = _x2
            y2 = _y2
            If _r <> Single.MinValue Then
                r = _r
            End If
        End Sub

        ''' <summary>
        ''' Uses the same sentinel as SetData. A new structure starts zeroed, so r is 0 unless _r is
        ''' supplied.
        ''' </summary>
        Public Sub New(ByRef _x1 As Double, ByRef _y1 As Double, ByRef _x2 As Double, ByRef _y2 As Double, Optional ByRef _r As Single = Single.MinValue)
            x1 = _x1
            y1 = _y1
            x2 = _x2
            y2 = _y2
            If _r <> Single.MinValue Then
                r = _r
            End If
        End Sub
        ''' <summary>
        ''' Copies ln's endpoints and sets r to _r exactly as given, with no sentinel check, so
        ''' Single.MinValue is stored here.
        ''' </summary>
        Public Sub New(ByRef ln As LineData, ByRef _r As Single)
            x1 = ln.x1
            y1 = ln.y1
            x2 = ln.x2
            y2 = ln.y2
            r = _r
        End Sub
        Public Sub New(ByRef ln As LineData)
            x1 = ln.x1
            y1 = ln.y1
            x2 = ln.x2
            y2 = ln.y2
            r = ln.r
        End Sub


        ''' <summary>
        ''' Start minus end, the opposite sign to PtP_Rect.Width: a line from (0, 0) to (3, 4) gives
        ''' LenX -3 and LenY -4.
        ''' </summary>
        Public Function LenX() As Double
            Return x1 - x2
        End Function
        Public Function LenY() As Double
            Return y1 - y2
        End Function
    End Structure
    ''' <summary>
    ''' Several property names share each backing field. X1, CX and APR share _sx; Y1, CY and APR2
    ''' share _sy. X2, CR, ANG, KGX and APTYP share _ex; Y2, SA, KGY and APTYP2 share _ey. Writing
    ''' CR therefore also changes X2, ANG, KGX and APTYP, and which name makes sense depends on the
    ''' kind of record.
    ''' </summary>
    Public Structure PropertyData
        Private _sx As Double
        Private _sy As Double
        Private _ex As Double
        Private _ey As Double
        ''' <summary>
        ''' Zeros only the four coordinate slots; the value behind R, the group, code, type, index
        ''' and other fields keep their values.
        ''' </summary>
        Public Sub ResetLine()
            _sx = 0
            _sy = 0
            _ex = 0
            _ey = 0
        End Sub
        Property X1() As Double  '始点CX座標
            Get
                Return _sx
            End Get
            Set(ByVal value As Double)
                _sx = value
            End Set
        End Property
        Property CX() As Double  '始点CX座標
            Get
                Return _sx
            End Get
            Set(ByVal value As Double)
                _sx = value
            End Set
        End Property
        Property APR() As Double  '円弧１：円弧を示すアパーチャーコード'
            Get
                Return _sx
            End Get
            Set(ByVal value As Double)
                _sx = value
            End Set
        End Property
        Property Y1() As Double  '始点CY座標
            Get
                Return _sy
            End Get
            Set(ByVal value As Double)
                _sy = value
            End Set
        End Property
        Property CY() As Double  '始点CY座標
            Get
                Return _sy
            End Get
            Set(ByVal value As Double)
                _sy = value
            End Set
        End Property
        Property APR2() As Double  '円弧２：時点座標から見た終点座標の相対座標'
            Get
                Return _sy
            End Get
            Set(ByVal value As Double)
                _sy = value
            End Set
        End Property
        Property X2() As Double  '終点CX座標
            Get
                Return _ex
            End Get
            Set(ByVal value As Double)
                _ex = value
            End Set
        End Property
        Property CR() As Double  '終点CX座標
            Get
                Return _ex
            End Get
            Set(ByVal value As Double)
                _ex = value
            End Set
        End Property
        Property ANG() As Double  '文字列：文字列の角度
            Get
                Return _ex
            End Get
            Set(ByVal value As Double)
                _ex = value
            End Set
        End Property
        Property KGX() As Double  '繰り返し情報の数
            Get
                Return _ex
            End Get
            Set(ByVal value As Double)
                _ex = value
            End Set
        End Property
        Property APTYP() As Double  'アパチャーの種類
            Get
                Return _ex
            End Get
            Set(ByVal value As Double)
                _ex = value
            End Set
        End Property
        Property Y2() As Double  '終点CY座標
            Get
                Return _ey
            End Get
            Set(ByVal value As Double)
                _ey = value
            End Set
        End Property
        Property SA() As Double  '傾き
            Get
                Return _ey
            End Get
            Set(ByVal value As Double)
                _ey = value
            End Set
        End Property
        Property KGY() As Double  '繰り返し数
            Get
                Return _ey
            End Get
            Set(ByVal value As Double)
                _ey = value
            End Set
        End Property
        Property APTYP2() As Double  'アパチャーの種類
            Get
                Return _ey
            End Get
            Set(ByVal value As Double)
                _ey = value
            End Set
        End Property
        ''' <summary>
        ''' Index 0 maps to CX and index 1 to CY, the same slots as X1 and Y1. Any other index reads
        ''' back 0, because the getter falls out of Select Case and returns the Double default, and
        ''' a write to it is ignored.
        ''' </summary>
        Default Property POINT(ByVal index As Integer) As Double  '点のバッファ
            Get
                Select Case index
                    Case 0
                        Return CX
                    Case 1
                        Return CY
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0
                        CX = value
                    Case 1
                        CY = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Indexes 0 to 3 map to X1, Y1, X2 and Y2, and index 4 to R, so a line and its R value fit
        ''' five numbered slots. As with POINT, other indexes read 0 and are not stored.
        ''' </summary>
        Property LINEs(ByVal index As Integer) As Double  '直線の構造、点を使いまわしても狂っちゃうしな、
            Get
                Select Case index
                    Case 0
                        Return X1
                    Case 1
                        Return Y1
                    Case 2
                        Return X2
                    Case 3
                        Return Y2
                    Case 4
                        Return R
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0
                        X1 = value
                    Case 1
                        Y1 = value
                    Case 2
                        X2 = value
                    Case 3
                        Y2 = value
                    Case 4
                        R = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Identical mapping to LINEs, slot for slot, so the two properties give the same values.
        ''' </summary>
        Property RLINEs(ByVal index As Integer) As Double  '直線の構造、点を使いまわしても狂っちゃうしな、
            Get
                Select Case index
                    Case 0
                        Return X1
                    Case 1
                        Return Y1
                    Case 2
                        Return X2
                    Case 3
                        Return Y2
                    Case 4
                        Return R
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0
                        X1 = value
                    Case 1
                        Y1 = value
                    Case 2
                        X2 = value
                    Case 3
                        Y2 = value
                    Case 4
                        R = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Shared by R, EA and RIN, and also reached through LINEs(4) and RLINEs(4).
        ''' </summary>
        Private _r As Double
        Property R() As Double  '円：中心点X座標
            Get
                Return _r
            End Get
            Set(ByVal value As Double)
                _r = value
            End Set
        End Property
        Property EA() As Double  '円弧１：中心点X座標
            Get
                Return _r
            End Get
            Set(ByVal value As Double)
                _r = value
            End Set
        End Property
        Property RIN() As Double  '文字列：文字列の大きさ
            Get
                Return _r
            End Get
            Set(ByVal value As Double)
                _r = value
            End Set
        End Property

        Private _gr As Double
        Property Grp() As Double  'グループ情報
            Get
                Return _gr
            End Get
            Set(ByVal value As Double)
                _gr = value
            End Set
        End Property
        ''' <summary>
        ''' CODE, DCode and StackCode are three names for this one Int32; setting any of them sets
        ''' all three.
        ''' </summary>
        Private _Code As Int32
        Property CODE() As Int32  'データのコード
            Get
                Return _Code
            End Get
            Set(ByVal value As Int32)
                _Code = value
            End Set
        End Property
        Property DCode() As Int32  'データのコード
            Get
                Return _Code
            End Get
            Set(ByVal value As Int32)
                _Code = value
            End Set
        End Property
        Property StackCode() As Int32  'データのコード
            Get
                Return _Code
            End Get
            Set(ByVal value As Int32)
                _Code = value
            End Set
        End Property
        ''' <summary>
        ''' The comments on the shared property names tie each name to a kind of figure, so TYP is
        ''' the field that shows which of those names apply to a given record.
        ''' </summary>
        Private _type As DataType
        Property TYP() As DataType  '非図形：RSCデータの種類
            Get
                Return _type
            End Get
            Set(ByVal value As DataType)
                _type = value
            End Set
        End Property

        ''' <summary>
        ''' Index and CdtIndex are Single while CIndex is Double. Above 16,777,216 a Single cannot
        ''' hold every whole number exactly, so large indexes stored here can change by rounding.
        ''' </summary>
        Private _Point As Single
        Property Index() As Single  '点位置
            Get
                Return _Point
            End Get
            Set(ByVal value As Single)
                _Point = value
            End Set
        End Property
        Private _PrtTyp As Single
        Property PrtTyp() As Single  'アパーチャー形状など
            Get
                Return _PrtTyp
            End Get
            Set(ByVal value As Single)
                _PrtTyp = value
            End Set
        End Property

        Private _RTYPE As Double '文字列:折り曲げ
        Property RTYPE() As Double
            Get
                Return _RTYPE
            End Get
            Set(ByVal value As Double)
                _RTYPE = value
            End Set
        End Property

        Private _mr As Double
        Property Mirror() As Double  '部品：ミラー(TMir)
            Get
                Return _mr
            End Get
            Set(ByVal value As Double)
                _mr = value
            End Set
        End Property
        Private _disp As Double
        Property DISP() As Double  '部品：表示フラグ(dsp_sw)
            Get
                Return _disp
            End Get
            Set(ByVal value As Double)
                _disp = value
            End Set
        End Property
        Private _lpt As Double
        Property CIndex() As Double
            Get
                Return _lpt
            End Get
            Set(ByVal value As Double)
                _lpt = value
            End Set
        End Property
        Private _CdtIndex As Single
        Property CdtIndex() As Single  'アパーチャー形状など
            Get
                Return _CdtIndex
            End Get
            Set(ByVal value As Single)
                _CdtIndex = value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Initialize gives s eight entries (0 to 7), XY four and TYP 32, the counts the SizeConst
    ''' values declare for marshalling.
    ''' </summary>
    Public Structure PIC0_P
        Implements IFixedArrayInterface
        '小分け
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8), VBFixedArray(6)> Public s() As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4), VBFixedArray(3)> Public XY() As Single
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Public TYP() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim s(7)
            ReDim XY(3)
            ReDim TYP(31)
        End Sub

        Public Sub DebugString()
            For i As Int32 = 0 To 7
            Next
            For i As Int32 = 0 To 3
            Next
            For i As Int32 = 0 To 31
            Next i
        End Sub
    End Structure
    ''' <summary>
    ''' Text fields plus a string array pr that holds 101 entries (0 to 100) after Initialize. Clone
    ''' gives the copy its own pr array, so later changes to either side's entries do not affect the
    ''' other.
    ''' </summary>
    Public Structure Mitsumori
        Implements System.ICloneable
        Implements IFixedArrayInterface
        Dim NO As Int16
        Dim nm, ar, ph, IM As String
        Dim wd, ht As Int32
        Dim BT As String
        Dim fg As Int16
        Dim wp, ML, CF, sc, ad As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=101), VBFixedArray(100)> Public pr() As String    '--20120710--'
        Dim pn As Int16
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim pr(100)
        End Sub

        ''' <summary>
        ''' Reads pr.GetLength, so the source must already be initialized. The result gets 101
        ''' entries from Initialize and the loop fills them. String.Clone returns the same instance,
        ''' which is harmless because strings are immutable.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim retValue As Mitsumori
            retValue = New Mitsumori
            retValue.Initialize()
            retValue.NO = NO
            retValue.nm = nm
            retValue.ar = ar
            retValue.ph = ph
            retValue.IM = IM
            retValue.wd = wd
            retValue.ht = ht
            retValue.BT = BT
            retValue.fg = fg
            retValue.wp = wp
            retValue.ML = ML
            retValue.CF = CF
            retValue.sc = sc
            retValue.ad = ad
            For i As Int32 = 0 To pr.GetLength(0) - 1
                If pr(i) Is Nothing Then
                    retValue.pr(i) = Nothing
                Else
                    retValue.pr(i) = CType(pr(i).Clone, String)
                End If
            Next
            retValue.pn = pn
            Return retValue
        End Function
    End Structure
    ''' <summary>
    ''' Clone copies every field one at a time into a new value. All members are strings or
    ''' integers, so the result equals a plain structure assignment, returned boxed.
    ''' </summary>
    Public Structure Haifumoto
        Implements System.ICloneable
        Dim NO As Int16
        Dim nm, rn, ar, ph As String
        Dim fg As Int16
        Dim wp, ML, CF, sc As String
        Dim co As Int32

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim retValue As New Haifumoto()
            retValue.NO = NO
            retValue.nm = nm
            retValue.rn = rn
            retValue.ar = ar
            retValue.ph = ph
            retValue.fg = fg
            retValue.wp = wp
            retValue.ML = ML
            retValue.CF = CF
            retValue.sc = sc
            retValue.co = co
            Return retValue
        End Function
    End Structure
    ''' <summary>
    ''' After Initialize, hf holds 13 entries (0 to 12). Haifumoto has no arrays, so those entries
    ''' need no further setup.
    ''' </summary>
    Public Structure HaifuStore
        Implements IFixedArrayInterface
        <VBFixedArray(12)> Dim hf() As Haifumoto
        Dim ct, NO As Short

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim hf(12)
        End Sub
    End Structure
    'パレットの機能拡張用
    Public Structure LOGPALETTE
        Implements IFixedArrayInterface
        ''' <summary>
        ''' Follows the GDI LOGPALETTE layout: two 16-bit header fields, then 256 four-byte
        ''' PALETTEENTRY values, 4 + 256 × 4 = 1028 bytes when marshalled.
        ''' </summary>
        Public palVersion As Short
        Public palNumEntries As Short
        ''' <summary>
        ''' Initialize allocates all 256 slots; palNumEntries tells the receiver how many of them
        ''' are in use.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedArray(255)> Public palPalEntry() As PALETTEENTRY
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim palPalEntry(255)
        End Sub
    End Structure

    ''' <summary>
    ''' PASS is a 256-character fixed-length string through VBFixedString. The structure has no
    ''' arrays, so Initialize has nothing to allocate.
    ''' </summary>
    Public Structure CUTV
        Implements IFixedArrayInterface
        Dim flg As Int16
        <VBFixedString(256)> Dim PASS As String
        Dim width As Int16
        Dim height As Int16
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
    ''' <summary>
    ''' Initialize gives R four Singles and c five, matching SizeConst 4 and 5.
    ''' </summary>
    Public Structure DCR_MP
        Implements IFixedArrayInterface
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4), VBFixedArray(3)> Dim R() As Single
        Dim m As Single
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5), VBFixedArray(4)> Dim c() As Single

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim R(3)
            ReDim c(4)
        End Sub
    End Structure
    ''' <summary>
    ''' Initialize allocates ref as a 17-byte buffer (0 to 16); the other fields need no setup.
    ''' </summary>
    Public Structure REF_WK '暫定使用中（表示用）
        Implements IFixedArrayInterface
        Dim flg As Single
        Dim NM As String
        Dim PP As Single, OU As Short
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=17), VBFixedArray(16)> Dim ref() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim ref(16)
        End Sub
    End Structure
    Public Structure REF_NN '暫定使用中
        Implements IFixedArrayInterface
        Dim s As Single, m As String

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
    Public Structure REF_PWK '暫定使用中
        Implements IFixedArrayInterface
        Dim flg As Short, NM As String, id As Single

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize allocates SIG as 32 bytes (0 to 31), the size its SizeConst declares.
    ''' </summary>
    Public Structure Net_t
        Implements IFixedArrayInterface
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Dim SIG() As Byte
        Dim p1, P2 As Short

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim SIG(31)
        End Sub
    End Structure

    ''' <summary>
    ''' R holds five Singles (0 to 4) after Initialize; C1, C2 and TYP are plain fields.
    ''' </summary>
    Public Structure GOUT_W
        Implements IFixedArrayInterface
        Dim C1 As Single, C2 As Single
        Dim TYP As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5), VBFixedArray(4)> Dim R() As Single

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim R(4)
        End Sub
    End Structure
    Public Structure Term
        Implements IFixedArrayInterface
        Dim sid As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Dim PID() As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Dim ref(), PIN() As IntPtr

        ''' <summary>
        ''' PID, ref and PIN each get 2 entries, matching SizeConst 2. ref and PIN are the engine's
        ''' string pointers (Mono marshals no array of strings in a record).
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim PID(1)
            ReDim ref(1)
            ReDim PIN(1)
        End Sub
    End Structure
    ''' <summary>
    ''' Allocates two Term entries and then initializes each. Without the inner calls, every Term's
    ''' PID, ref and PIN arrays would stay Nothing.
    ''' </summary>
    Public Structure SigPair
        Implements IFixedArrayInterface
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Dim Trm() As Term

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Trm(1)
            For i As Int32 = 0 To Trm.GetLength(0) - 1
                Trm(i).Initialize()
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Load and Save move X then Y as two 8-byte Doubles, 16 bytes per point. The stream carries no
    ''' field names, so both methods must keep the same order.
    ''' </summary>
    <Serializable()> _
    Public Structure Pntbl
        Implements IFixedArrayInterface
        Implements IBinnaryIO
        Dim X As Double
        Dim Y As Double
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub

        ''' <summary>
        ''' Declared without As, so under Option Strict Off it returns Object. It returns True
        ''' unconditionally; a short stream shows up as an EndOfStreamException from BinaryReader
        ''' instead.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) Implements IBinnaryIO.Load
            X = BR.ReadDouble
            Y = BR.ReadDouble
            Return True
        End Function

        Public Function Save(ByRef BW As System.IO.BinaryWriter) Implements IBinnaryIO.Save
            BW.Write(X)
            BW.Write(Y)
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Initialize gives R six Doubles (0 to 5); TYP is a plain Integer.
    ''' </summary>
    Public Structure CalcType
        Implements IFixedArrayInterface

        Dim TYP As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6), VBFixedArray(5)> Dim R() As Double

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim R(5)
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize allocates the full 4112-byte buffer the SizeConst declares; FLIF embeds this
    ''' record and calls that Initialize.
    ''' </summary>
    Public Structure APIPACKET
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4112), VBFixedArray(4111)> Public Data() As Byte      ' データ部分

        '初期化
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Data(4111)
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize allocates the 56-byte buffer (0 to 55) the SizeConst declares.
    ''' </summary>
    Public Structure DATAQUERY
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=56), VBFixedArray(55)> Public Data() As Byte      ' データ部分

        '初期化
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Data(55)
        End Sub
    End Structure

    ''' <summary>
    ''' srvrAdd is 32 bytes after Initialize; numLicAvail is a plain Short.
    ''' </summary>
    Public Structure NSPRO_SERVER_INFO
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Public srvrAdd() As Byte '-- 1998.11.17 ADD Server Add Length
        Public numLicAvail As Short
        '初期化
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim srvrAdd(31)   '-- 1998.11.17 ADD Server Add Length
        End Sub
    End Structure

    ''' <summary>
    ''' Ten server records, each initialized in turn so that its byte buffer exists. The loop bound
    ''' 9 must stay equal to the ReDim bound.
    ''' </summary>
    Public Structure SrvrInfoArr
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10), VBFixedArray(9)> Public srvrInfo() As NSPRO_SERVER_INFO
        '初期化
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim srvrInfo(9)
            For i As Int32 = 0 To 9
                srvrInfo(i).Initialize()
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize sizes the four byte buffers to 64, 32, 32 and 64 bytes. keyInfo holds five Int16
    ''' values and no arrays, so it needs no setup.
    ''' </summary>
    Public Structure NSPRO_MONITOR_INFO
        Implements IFixedArrayInterface
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64), VBFixedArray(63)> Public srvrName() As Byte '-- 1998.11.17 ADD Server Name Length
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Public srvrIPAdd() As Byte '-- 1998.11.17 ADD Server Add Length
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32), VBFixedArray(31)> Public srvrIPXAdd() As Byte '-- 1998.11.17 ADD Server Add Length
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64), VBFixedArray(63)> Public version() As Byte
        Public protocol As Short
        Public keyInfo As NSPRO_KEY_MONITOR_INFO
        '初期化
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim srvrName(63)
            ReDim srvrIPAdd(31)
            ReDim srvrIPXAdd(31)
            ReDim version(63)
        End Sub
    End Structure

    ''' <summary>
    ''' A point in Doubles. New(a, b) first runs Me.New(), which zeroes the structure, then sets X
    ''' and Y. Add moves the point in place: (1, 2) plus (3, -1) gives (4, 1).
    ''' </summary>
    Public Structure Pnt
        Implements IFixedArrayInterface
        Dim X As Double
        Dim Y As Double
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
        Public Sub New(ByVal a As Double, ByVal b As Double)
            Me.New()
            X = a
            Y = b
        End Sub
        Public Sub Add(ByVal a As Double, ByVal b As Double)
            X += a
            Y += b
        End Sub
    End Structure

    '基本的に単体でみないものの構造体を定義
    Public Structure LPnt
        Implements IFixedArrayInterface
        ''' <summary>
        ''' S and E are plain Pnt values with no arrays, so the empty Initialize is enough.
        ''' </summary>
        Dim S As Pnt
        Dim E As Pnt

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
    ''' <summary>
    ''' Min and Max are stored as assigned; nothing here keeps Min below Max.
    ''' </summary>
    Public Structure MPnt
        Implements IFixedArrayInterface
        Dim Min As Pnt
        Dim Max As Pnt

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
    End Structure


    ''' <summary>
    ''' Stream layout shared by Load and Save: X and Y (8 bytes each), F and id (4 each), ly and cd
    ''' (2 each), NO (4), then rc through its own Load or Save, then rec (4). That makes 32 bytes
    ''' before rc and 4 after it, and both methods must keep this order.
    ''' </summary>
    <Serializable()> Public Structure ConTbl
        Implements System.ICloneable
        Implements IFixedArrayInterface
        Implements IBinnaryIO
        Dim X As Double
        Dim Y As Double
        Dim F As Int32
        Dim id As Int32
        Dim ly As Int16
        Dim cd As Int16
        Dim NO As Single
        Dim rc As RecTbl
        Dim rec As Int32

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub

        ''' <summary>
        ''' Returns Me boxed, a copy of this record's own fields; this method does not clone
        ''' anything inside rc separately.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function

        ''' <summary>
        ''' rc.Load is called on the field itself, so the nested record is filled in place rather
        ''' than through a copy.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) Implements IBinnaryIO.Load
            X = BR.ReadDouble()
            Y = BR.ReadDouble()
            F = BR.ReadInt32()
            id = BR.ReadInt32()
            ly = BR.ReadInt16()
            cd = BR.ReadInt16()
            NO = BR.ReadSingle()
            rc.Load(BR)
            rec = BR.ReadInt32()
            Return True
        End Function

        Public Function Save(ByRef BW As System.IO.BinaryWriter) Implements IBinnaryIO.Save
            BW.Write(X)
            BW.Write(Y)
            BW.Write(F)
            BW.Write(id)
            BW.Write(ly)
            BW.Write(cd)
            BW.Write(NO)
            rc.Save(BW)
            BW.Write(rec)
            Return True
        End Function
    End Structure
    ''' <summary>
    ''' Same stream layout and behavior as ConTbl, except that rc is a RecTbl1 and goes through
    ''' RecTbl1's own Load and Save.
    ''' </summary>
    <Serializable()> Public Structure ConTbl1
        Implements System.ICloneable
        Implements IFixedArrayInterface
        Implements IBinnaryIO
        Dim X As Double
        Dim Y As Double
        Dim F As Int32
        Dim id As Int32
        Dim ly As Int16
        Dim cd As Int16
        Dim NO As Single
        Dim rc As RecTbl1
        Dim rec As Int32

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function

        Public Function Load(ByRef BR As System.IO.BinaryReader) Implements IBinnaryIO.Load
            X = BR.ReadDouble()
            Y = BR.ReadDouble()
            F = BR.ReadInt32()
            id = BR.ReadInt32()
            ly = BR.ReadInt16()
            cd = BR.ReadInt16()
            NO = BR.ReadSingle()
            rc.Load(BR)
            rec = BR.ReadInt32()
            Return True
        End Function

        Public Function Save(ByRef BW As System.IO.BinaryWriter) Implements IBinnaryIO.Save
            BW.Write(X)
            BW.Write(Y)
            BW.Write(F)
            BW.Write(id)
            BW.Write(ly)
            BW.Write(cd)
            BW.Write(NO)
            rc.Save(BW)
            BW.Write(rec)
            Return True
        End Function
    End Structure
    ''' <summary>
    ''' Initialize gives syuatr and syucol 25 entries each (0 to 24) and dummy 74 (0 to 73).
    ''' </summary>
    Public Structure Kanri_Atozuke
        Implements IFixedArrayInterface

        Dim Kubun As Int32
        <VBFixedArray(24)> Dim syuatr() As Byte                  'データの種類別アトリビュート
        <VBFixedArray(24)> Dim syucol() As Byte                  'データの種類別色
        <VBFixedArray(73)> Dim dummy() As Byte

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim syuatr(24)
            ReDim syucol(24)
            ReDim dummy(73)
        End Sub
    End Structure
    ''' <summary>
    ''' Three parallel tables of 300 entries each (0 to 299): one byte and two Int32 values per
    ''' index.
    ''' </summary>
    Public Structure TLyrDspAttr
        Implements IFixedArrayInterface

        <VBFixedArray(299)> Dim KASI() As Byte
        <VBFixedArray(299)> Dim L_COL() As Int32
        <VBFixedArray(299)> Dim F_COL() As Int32

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim KASI(299)
            ReDim L_COL(299)
            ReDim F_COL(299)
        End Sub
    End Structure
    ''' <summary>
    ''' Initialize gives rsv six bytes (0 to 5) and WKArea four Doubles (0 to 3).
    ''' </summary>
    Public Structure TAreaSet
        Implements IFixedArrayInterface

        Dim flg As Int16                     'データのあり　なし
        <VBFixedArray(5)> Dim rsv() As Byte 'padding
        <VBFixedArray(3)> Dim WKArea() As Double

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim rsv(5)
            ReDim WKArea(3)
        End Sub
    End Structure
    Public Structure TIdxRec
        Implements IFixedArrayInterface

        Dim SIdx As Single                  'Source      インデックス
        Dim CIdx As Single                  'Copy        インデックス
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
    Public Structure TDataUpSet
        Implements IFixedArrayInterface

        Dim Kind As Int32
        Dim Index As Single                 '必ず検索されるのでソートを行う
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure


    Public Structure PExttbl
        Implements IFixedArrayInterface

        Dim id As Int32
        Dim ct As Int32
        Dim NO As Int32
        Dim fg As Int32
        Dim NP As Int32
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
    ''' <summary>
    ''' Initialize gives R seven Singles and L1 and L2 256 bytes each, the sizes their SizeConst
    ''' values declare.
    ''' </summary>
    Public Structure DCR2_PP
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=7), VBFixedArray(6)> Dim R() As Single
        Dim msk As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedArray(255)> Dim L1() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedArray(255)> Dim L2() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim R(6)
            ReDim L1(255)
            ReDim L2(255)
        End Sub
    End Structure
    ''' <summary>
    ''' Clone returns a boxed copy of Me, which is complete because both fields are plain values.
    ''' </summary>
    Public Structure Wdttbl
        Implements System.ICloneable
        Dim wdt As Single
        Dim DCD As Int32

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function
    End Structure
    ''' <summary>
    ''' Like Wdttbl, Clone returns a boxed copy, complete because every field is a value.
    ''' </summary>
    Public Structure Scdtbl             'スケールの情報
        Implements ICloneable
        Dim SCD As Int32                     'サブコード
        Dim HOL As Single                   '穴
        Dim SIZ As Single                   'サイズ

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function
    End Structure
    Public Structure Viatbl
        Implements System.ICloneable
        Implements IFixedArrayInterface

        Dim fm, to_Renamed, cd As Int16

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function
    End Structure
    ''' <summary>
    ''' rf and RT have three entries each (0 to 2); Initialize and InitializeControlData both reset
    ''' them and cd to zero.
    ''' </summary>
    Public Structure Viatbl2
        Implements IPrimitiveData
        <VBFixedArray(2)> Public rf() As Int16
        <VBFixedArray(2)> Public RT() As Int16
        Dim cd As Int16

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim rf(2)
            ReDim RT(2)
            cd = 0
        End Sub

        ''' <summary>
        ''' Builds a new value with fresh arrays and copies each entry, so the copy shares neither
        ''' rf nor RT with the original. GetLength is read on the source's arrays, so the source
        ''' must be initialized.
        ''' </summary>
        Public Function Clone() As Object Implements IPrimitiveData.Clone
            Dim retValue As Viatbl2
            retValue = New Viatbl2
            retValue.Initialize()
            For i As Int32 = 0 To rf.GetLength(0) - 1
                retValue.rf(i) = rf(i)
            Next
            For i As Int32 = 0 To RT.GetLength(0) - 1
                retValue.RT(i) = RT(i)
            Next
            retValue.cd = cd
            Return retValue
        End Function

        Public Sub InitializeControlData() Implements IPrimitiveData.InitializeControlData
            Initialize()
        End Sub

        ''' <summary>
        ''' Returns 0 for any argument, so every Viatbl2 compares equal to any object; a sort that
        ''' relies on it cannot separate entries.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IPrimitiveData.CompareTo
            Return 0
        End Function

        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
        End Sub
    End Structure
    ''' <summary>
    ''' Initialize must reach the nested APIPACKET, whose 4112-byte buffer is otherwise Nothing.
    ''' </summary>
    Public Structure FLIF
        Implements IFixedArrayInterface
        Dim AP As APIPACKET
        Dim NO As Int16
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            AP.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' Holds a variable-length record table stk, counted by CNT, and slice and point tables sl and
    ''' pt, counted by ct and cp. It also holds two-entry pin data (SIG, ref, pin, X, Y), which
    ''' Initialize allocates. Copy fills this value from another Stack.
    ''' </summary>
    Public Structure Stack '--ﾌｧｲﾙ入出力未対応 1998.11.18
        Implements IFixedArrayInterface

        Dim CNT As Int32                ' 構成する図形の数
        Dim stk() As RecTbl         ' 図形を構成するレコードテーブル
        <VBFixedArray(1)> Dim SIG() As String    '+++++ STACK改造 1998.07.30
        ' 信号名:1998.07.27 コネク対応
        <VBFixedArray(1)> Dim ref() As String    '+++++ STACK改造 1998.07.30
        ' 部品名:1998.07.27 コネク対応
        <VBFixedArray(1)> Dim pin() As String    '+++++ STACK改造 1998.07.30
        ' ピン名:1998.07.27 コネク対応
        <VBFixedArray(1)> Dim X() As Double      '+++++ STACK改造 1998.07.30
        ' ピンのＸＹ座標  1998.07.27 コネク対応
        <VBFixedArray(1)> Dim Y() As Double      '+++++ STACK改造 1998.07.30
        ' ピンのＸＹ座標  1998.07.27 コネク対応

        Dim ct As Int32             '+++++ STACK改造 1998.07.17
        Dim sl() As SliceFmTo         '+++++ STACK改造 1998.07.14
        Dim cp As Int32             '+++++ STACK改造 1998.07.17
        Dim pt() As Pntbl      '+++++ STACK改造 1998.07.20
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim SIG(1)
            ReDim ref(1)
            ReDim pin(1)
            ReDim X(1)
            ReDim Y(1)
        End Sub
        ''' <summary>
        ''' Each count is copied before its array is resized because DoReDim takes that count. The
        ''' loops then copy entries 0 to count - 1, so ol's arrays must hold at least that many. The
        ''' two-entry arrays are written by index and must already exist, so Initialize must have
        ''' run on this value first.
        ''' </summary>
        Public Sub Copy(ByVal ol As Stack)
            Me.CNT = ol.CNT

            ReDim_UTILITY.DoReDim(stk, CNT, False)
            For loopNR As Int32 = 0 To CNT - 1
                stk(loopNR) = ol.stk(loopNR)
            Next

            Me.SIG(0) = ol.SIG(0)
            Me.SIG(1) = ol.SIG(1)
            Me.ref(0) = ol.ref(0)
            Me.ref(1) = ol.ref(1)
            Me.pin(0) = ol.pin(0)
            Me.pin(1) = ol.pin(1)
            Me.X(0) = ol.X(0)
            Me.X(1) = ol.X(1)
            Me.Y(0) = ol.Y(0)
            Me.Y(1) = ol.Y(1)

            Me.ct = ol.ct

            ReDim_UTILITY.DoReDim(sl, Me.ct, False)
            For loopNR As Int32 = 0 To Me.ct - 1
                sl(loopNR) = ol.sl(loopNR)
            Next

            Me.cp = ol.cp

            ReDim_UTILITY.DoReDim(pt, Me.cp, False)
            For loopNR As Int32 = 0 To Me.cp - 1
                pt(loopNR) = ol.pt(loopNR)
            Next
        End Sub


    End Structure
    ''' <summary>
    ''' Stream layout: rc(0), rc(1), three Int32 NO values, tp (Int16), two Int16 ly values, then
    ''' pt(0) and pt(1) at 16 bytes each, so 50 bytes follow the two nested records. fg is not in
    ''' the stream: Load leaves it unchanged and Save does not write it.
    ''' </summary>
    <Serializable()> Public Structure RecTbl2
        Implements IFixedArrayInterface
        Implements IBinnaryIO
        <VBFixedArray(1)> Dim rc() As RecTbl    'ﾌｧｲﾙ入出力:未 1998.11.18
        Dim fg As Int16
        <VBFixedArray(2)> Dim NO() As Int32  '番号 1998.07.30
        Dim tp As Int16      '種類 1998.07.30
        <VBFixedArray(1)> Dim ly() As Int16
        <VBFixedArray(1)> Dim pt() As Pntbl 'ﾌｧｲﾙ入出力:済 1998.12.21

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim rc(1)
            ReDim NO(2)
            ReDim ly(1)
            ReDim pt(1)
        End Sub

        ''' <summary>
        ''' Initialize runs first so every array exists before the indexed reads; it also discards
        ''' whatever the arrays held.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) Implements IBinnaryIO.Load
            Me.Initialize()
            rc(0).Load(BR)
            rc(1).Load(BR)
            NO(0) = BR.ReadInt32()
            NO(1) = BR.ReadInt32()
            NO(2) = BR.ReadInt32()
            tp = BR.ReadInt16()
            ly(0) = BR.ReadInt16()
            ly(1) = BR.ReadInt16()
            pt(0).Load(BR)
            pt(1).Load(BR)
            Return True
        End Function

        ''' <summary>
        ''' Unlike Load, Save does not initialize, so every array must already be allocated or the
        ''' first index access raises NullReferenceException.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) Implements IBinnaryIO.Save
            rc(0).Save(BW)
            rc(1).Save(BW)
            BW.Write(NO(0))
            BW.Write(NO(1))
            BW.Write(NO(2))
            BW.Write(tp)
            BW.Write(ly(0))
            BW.Write(ly(1))
            pt(0).Save(BW)
            pt(1).Save(BW)
            Return True
        End Function
    End Structure
    ''' <summary>
    ''' Each of the three arrays is stored as its own Int32 count field (CNT, ct or cp) and an Int16
    ''' presence flag. When the flag is 1, an Int64 element count and the elements follow. Clone
    ''' returns Me boxed, which copies only the array references, so the clone and the original
    ''' share stk, sl and pt.
    ''' </summary>
    <Serializable()> Public Structure StackCon
        Implements ICloneable, IFixedArrayInterface, IBinnaryIO
        Dim CNT As Int32                ' 構成する図形の数
        Dim stk() As RecTbl2         ' 図形を構成するレコードテーブル
        Dim ct As Int32             '+++++ STACK改造 1998.07.17
        Dim sl() As SliceFmTo         '+++++ STACK改造 1998.07.14
        Dim cp As Int32             '+++++ STACK改造 1998.07.17
        Dim pt() As Pntbl      '+++++ STACK改造 1998.07.20
        Dim flg As Int32

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me
        End Function

        ''' <summary>
        ''' Rejects a negative count and, when the stream can seek, any count larger than the bytes
        ''' still unread. Checking before the ReDim keeps a corrupt count from requesting a huge
        ''' array. On a stream that cannot seek, only the sign is checked.
        ''' </summary>
        Private Shared Function ReadCount(ByVal BR As System.IO.BinaryReader) As Int64
            Dim count As Int64 = BR.ReadInt64
            If count < 0 Then
                Throw New System.IO.InvalidDataException()
            End If
            Dim baseStream As System.IO.Stream = BR.BaseStream
            If baseStream.CanSeek AndAlso count > baseStream.Length - baseStream.Position Then
                Throw New System.IO.InvalidDataException()
            End If
            Return count
        End Function

        ''' <summary>
        ''' CNT, ct and cp are read as stored and are never compared with the array lengths that
        ''' follow. For example, a stored CNT of 5, flag 1 and count 3 give CNT = 5 with a
        ''' three-entry stk.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) Implements IBinnaryIO.Load
            CNT = BR.ReadInt32
            Dim stktype As Int16 = BR.ReadInt16
            If stktype > 0 Then
                Dim stkcnt As Int64 = ReadCount(BR)
                ReDim stk(stkcnt - 1)
                For stkloop As Int32 = 0 To stkcnt - 1
                    stk(stkloop).Load(BR)
                Next
            Else
                ' An upper bound of -1 yields a zero-length array rather than Nothing, so after
                ' Load an absent table is an empty array.
                ReDim stk(-1)
            End If
            ct = BR.ReadInt32
            Dim sltype As Int16 = BR.ReadInt16
            If sltype > 0 Then
                Dim slcnt As Int64 = ReadCount(BR)
                ReDim sl(slcnt - 1)
                For slloop As Int32 = 0 To slcnt - 1
                    sl(slloop).Load(BR)
                Next
            Else
                ReDim sl(-1)
            End If
            cp = BR.ReadInt32
            Dim pttype As Int16 = BR.ReadInt16
            If pttype > 0 Then
                Dim ptcnt As Int64 = ReadCount(BR)
                ReDim pt(ptcnt - 1)
                For ptloop As Int32 = 0 To ptcnt - 1
                    pt(ptloop).Load(BR)
                Next
            Else
                ReDim pt(-1)
            End If
            flg = BR.ReadInt32
            Return True
        End Function

        ''' <summary>
        ''' An array that is Nothing and one with zero entries both write flag 0 with no count, so
        ''' either reloads as an empty array. A three-entry stk writes Int32 CNT, Int16 1, Int64 3
        ''' and three RecTbl2 records. stk.Count is the LINQ Count over the array, equal to its
        ''' Length.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) Implements IBinnaryIO.Save
            BW.Write(CNT)
            If Not stk Is Nothing AndAlso stk.Count > 0 Then
                BW.Write(CType(1, Int16))
                BW.Write(CType(CType(stk.Count, Int64), Int64))
                For stkloop As Int32 = 0 To stk.Count - 1
                    stk(stkloop).Save(BW)
                Next
            Else
                BW.Write(CType(0, Int16))
            End If
            BW.Write(ct)
            If Not sl Is Nothing AndAlso sl.Count > 0 Then
                BW.Write(CType(1, Int16))
                BW.Write(CType(CType(sl.Count, Int64), Int64))
                For slloop As Int32 = 0 To sl.Count - 1
                    sl(slloop).Save(BW)
                Next
            Else
                BW.Write(CType(0, Int16))
            End If
            BW.Write(cp)
            If Not pt Is Nothing AndAlso pt.Count > 0 Then
                BW.Write(CType(1, Int16))
                BW.Write(CType(CType(pt.Count, Int64), Int64))
                For ptloop As Int32 = 0 To pt.Count - 1
                    pt(ptloop).Save(BW)
                Next
            Else
                BW.Write(CType(0, Int16))
            End If
            BW.Write(flg)
            Return True
        End Function
    End Structure
    ''' <summary>
    ''' Five parallel three-entry settings (flg, tplen, tpwdt, tpmin, tptyp) plus pon. Initialize
    ''' allocates the arrays and sets pon to 0.01, so a value that never went through Initialize has
    ''' pon 0 instead.
    ''' </summary>
    Public Structure Tapertbl
        Implements System.ICloneable
        Implements IFixedArrayInterface

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3), VBFixedArray(2)> Dim flg() As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3), VBFixedArray(2)> Dim tplen() As Single
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3), VBFixedArray(2)> Dim tpwdt() As Single
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3), VBFixedArray(2)> Dim tpmin() As Single
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3), VBFixedArray(2)> Dim tptyp() As Single
        Dim pon As Single

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim flg(2)
            ReDim tplen(2)
            ReDim tpwdt(2)
            ReDim tpmin(2)
            ReDim tptyp(2)
            pon = 0.01
        End Sub

        ''' <summary>
        ''' Initializes the result first so CopyUtility.CopyArray has destination arrays to fill,
        ''' then copies pon across, replacing the 0.01 that Initialize set.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim retValue As New Tapertbl()
            retValue.Initialize()
            CopyUtility.CopyArray(flg, retValue.flg)
            CopyUtility.CopyArray(tplen, retValue.tplen)
            CopyUtility.CopyArray(tpwdt, retValue.tpwdt)
            CopyUtility.CopyArray(tpmin, retValue.tpmin)
            CopyUtility.CopyArray(tptyp, retValue.tptyp)
            retValue.pon = pon
            Return retValue
        End Function

        ''' <summary>
        ''' Flattens each three-entry array into numbered fields: index 0 goes to suffix 1, index 1
        ''' to suffix 2 and index 2 to suffix 3. For example, tplen {1.5, 2.0, 0} gives len1 1.5,
        ''' len2 2.0 and len3 0. It reads index 2 of every array, so the arrays must be initialized.
        ''' </summary>
        Public Function Dec() As Declare_Taper
            Dim DECtp As Declare_Taper
            With DECtp
                .flg1 = flg(0)
                .flg2 = flg(1)
                .flg3 = flg(2)
                .len1 = tplen(0)
                .len2 = tplen(1)
                .len3 = tplen(2)
                .wdt1 = tpwdt(0)
                .wdt2 = tpwdt(1)
                .wdt3 = tpwdt(2)
                .min1 = tpmin(0)
                .min2 = tpmin(1)
                .min3 = tpmin(2)
                .tptp1 = tptyp(0)
                .tptp2 = tptyp(1)
                .tptp3 = tptyp(2)
                .pon = pon
            End With
            Return DECtp
        End Function
    End Structure
    ''' <summary>
    ''' Holds the same taper data as Tapertbl without arrays, so it copies completely by plain
    ''' assignment and needs no Initialize.
    ''' </summary>
    Public Structure Declare_Taper
        Dim flg1 As Integer
        Dim flg2 As Integer
        Dim flg3 As Integer
        Dim len1 As Single
        Dim len2 As Single
        Dim len3 As Single
        Dim wdt1 As Single
        Dim wdt2 As Single
        Dim wdt3 As Single
        Dim min1 As Single
        Dim min2 As Single
        Dim min3 As Single
        Dim tptp1 As Single
        Dim tptp2 As Single
        Dim tptp3 As Single
        Dim pon As Single
    End Structure
    ''' <summary>
    ''' Initialize fixes ref at two entries; pin has no fixed size and is sized through ReDimPin.
    ''' </summary>
    Public Structure NetChgtbl
        Implements System.ICloneable
        Implements IFixedArrayInterface

        Dim tp As String                                        '種類
        <VBFixedArray(1)> Dim ref() As String                   '部品名
        Dim pin() As String                                     'ピン数より取る
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim ref(1)
        End Sub
        ''' <summary>
        ''' size is the upper bound, so ReDimPin(3) yields four entries. With myPreserve,
        ''' Array.Resize keeps existing entries, and creates the array if pin was Nothing. Without
        ''' it, ReDim replaces pin with an array of empty entries.
        ''' </summary>
        Public Sub ReDimPin(ByVal size As Int32, Optional ByVal myPreserve As Boolean = False)
            If myPreserve Then
                Array.Resize(pin, size + 1)
            Else
                ReDim pin(size)
            End If

        End Sub
        ''' <summary>
        ''' Keeps the shape of pin: Nothing stays Nothing; otherwise ReDimPin(pin.Length - 1)
        ''' recreates the same length, so 4 pins give upper bound 3 and 4 entries. GetLength is read
        ''' on the source's ref, so the source must be initialized.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim retValue As NetChgtbl
            retValue = New NetChgtbl
            retValue.Initialize()
            retValue.tp = tp
            For i As Int32 = 0 To ref.GetLength(0) - 1
                If ref(i) Is Nothing Then
                    retValue.ref(i) = Nothing
                Else
                    retValue.ref(i) = CType(ref(i).Clone, String)
                End If
            Next
            If pin Is Nothing Then
                retValue.pin = Nothing
                Return retValue
            End If
            retValue.ReDimPin(pin.Length - 1)
            For i As Int32 = 0 To pin.GetLength(0) - 1
                If pin(i) Is Nothing Then
                    retValue.pin(i) = Nothing
                Else
                    retValue.pin(i) = CType(pin(i).Clone, String)
                End If
            Next

            Return retValue
        End Function

    End Structure

    ''' <summary>
    ''' Initialize gives pin, lin and bnk two entries each; ref, flg and SIG are plain fields.
    ''' </summary>
    Public Structure PinChgtbl
        Implements IFixedArrayInterface

        Dim ref As String                                       '部品名
        <VBFixedArray(1)> Dim pin() As String                   'ピン名
        <VBFixedArray(1)> Dim lin() As Int32                    '行数
        Dim flg As Int16                                        'フラグ
        <VBFixedArray(1)> Dim bnk() As String                   'ピン名
        Dim SIG As String                                       '信号名

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim pin(1)
            ReDim lin(1)
            ReDim bnk(1)
        End Sub
    End Structure
    ''' <summary>
    ''' pt holds two Pnt values. Clone initializes the result so CopyUtility.CopyArray has a
    ''' destination, giving the copy its own pt array.
    ''' </summary>
    Public Structure AreaDRC
        Implements ICloneable
        Implements IFixedArrayInterface

        Dim fg As Int16                     'フラグ
        Dim NO As Int16                     '番号
        <VBFixedArray(1)> Dim pt() As Pnt
        Dim Ang As Single                   '角度 
        Dim PNo As Int16                    'ﾊﾟﾀｰﾝNo  
        Dim CL As Int16                     'ｸﾘｱﾗﾝｽ  
        Dim wdt As Int16                    '幅      
        Dim via As Int16                    'ｽﾙｰﾋﾞｱ

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim pt(1)
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim retValue As AreaDRC
            retValue = New AreaDRC
            retValue.Initialize()
            retValue.fg = fg
            retValue.NO = NO
            CopyUtility.CopyArray(pt, retValue.pt)
            retValue.Ang = Ang
            retValue.PNo = PNo
            retValue.CL = CL
            retValue.wdt = wdt
            retValue.via = via
            Return retValue
        End Function
    End Structure
    ''' <summary>
    ''' Initialize allocates only the five two-entry arrays; dt stays Nothing until assigned
    ''' elsewhere, and ct is kept separately from it.
    ''' </summary>
    Public Structure BranchPTN
        Implements IFixedArrayInterface

        <VBFixedArray(1)> Dim TYP() As Int16  '01:11:root 10:11:以降
        <VBFixedArray(1)> Dim X() As Double
        <VBFixedArray(1)> Dim Y() As Double
        <VBFixedArray(1)> Dim ntx() As Int32
        <VBFixedArray(1)> Dim rc() As RecTbl
        Dim lng As Single 'LENGITH_FROM_ROOT
        Dim dt() As TFDATA     'フォーマットデータへのポインタ
        Dim ct As Int32     '参照している数

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim TYP(1)
            ReDim X(1)
            ReDim Y(1)
            ReDim ntx(1)
            ReDim rc(1)
        End Sub
    End Structure
    Public Structure IndexAndNext
        Dim Index As Int32
        Dim NextDirection As Int32
        Public Sub New(ByVal I As Int32, ByVal N As Int32)
            Index = I
            NextDirection = N
        End Sub
    End Structure

    ''' <summary>
    ''' Most arrays here (ipnt, irec, i2rec, rctb, mrctb, cntb, iopnt, xopnt) come with a separate
    ''' count field and are not allocated by Initialize. Initialize creates only prpprm (bounds 7
    ''' and 4, so 8 × 5 Singles), the two lists, and erub with 11 entries.
    ''' </summary>
    Public Structure BundlePTN
        Implements IFixedArrayInterface

        Dim ipnt() As Pnt     '通過した座標を記憶 (内部必須)
        Dim cpnt As Int32  '通過した座標の数を記紀

        Dim irec() As TFDATA 'フォーマットデータを記憶
        Dim crec As Int32  'フォーマットデータの数を記憶
        Dim i2rec() As TFDATA
        Dim c2rec As Int32

        Dim rctb() As RecTbl    'レコードを記憶
        Dim crctb As Int32  'レコードの数を記憶

        Dim mrctb() As RecTbl     'マージ先レコード
        Dim cmrctb As Int32  'マージ先レコードの数

        Dim cntb() As ConTbl    'コネクタ情報
        Dim ccntb As Int32  'コネクタ情報の数

        Dim scntb As Int32  '延長区間開始
        Dim ecntb As Int32  '延長区間終了

        Dim cnflg As Int32        '現在の状態

        Dim sgnl As String    '信号名を保持 (内部必須)
        Dim sgid As Int16 '信号コードを記憶

        Dim sigsr As Int32
        Dim siger As Int32
        Dim sigcr As Int32
        Dim sigmr As Int32
        Dim sigbr As Int32
        Dim sigtr As Int32
        Dim sigpr As Int32
        Dim prpflg As Int16
        Dim prpsig As Int16
        <VBFixedArray(7, 4)> Dim prpprm(,) As Single
        Dim lrub As List(Of Pnt)
        Dim rrub As List(Of Double)
        <VBFixedArray(10)> Dim erub() As Pnt
        Dim nrub As Int16
        Dim mpnt1 As Pnt    '/* error pattern-G   */
        Dim mpnt2 As Pnt    '/* error pattern-G   */
        Dim seq As Single     'さいごの「商」                  * ADD 3/14

        Dim svcpnt As Int32                       '//退避用  DoubleRoot UNDO 対応  * ADD 4/3-2
        Dim svcrec As Int32                       '//退避用  DoubleRoot UNDO 対応  * ADD 4/3-2
        Dim svvdup As Int32                       '//退避用  DoubleRoot UNDO 対応  * ADD 4/3-2
        Dim svires As Pnt           '//退避用  DoubleRoot UNDO 対応  * ADD 4/3-2
        Dim svipnt As Pnt           '//退避用  DoubleRoot UNDO 対応  * ADD 4/3-2
        Dim iopnt() As Pnt    '//                           * ADD 3/11
        Dim xopnt() As Int32   '//                           * ADD 3/11
        '外部と内部で相対的なことをやってる
        Dim copnt As Int32
        Dim prepno As Int16
        Dim bdldcd As Int16     'ネットトランザクション対応
        Dim bdlscd As Int16     'ネットトランザクション対応
        Dim prerwdt As Single
        '本番用
        Dim picpnt As Pnt
        ''' <summary>
        ''' Each call replaces lrub and rrub with new empty lists, dropping any entries already
        ''' gathered, and reallocates prpprm and erub with zeroed contents.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim prpprm(7, 4)
            lrub = New List(Of Pnt)
            rrub = New List(Of Double)
            ReDim erub(10)
        End Sub
    End Structure
    Public Structure CAP 'コマンドとメニュー
        Implements IFixedArrayInterface

        Dim NameNo As Single
        Dim MIndex As Single
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
    End Structure

    Public Structure CAPMD
        Implements IFixedArrayInterface

        Dim NameNo As Single
        Dim DIndex As Single
        Dim MIndex As Single
        Dim Unit As Int16

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
    End Structure

    ''' <summary>
    ''' Initialize gives pnm 52 bytes (0 to 51) and TNM 8 bytes (0 to 7).
    ''' </summary>
    Public Structure IHBANK
        Implements IFixedArrayInterface

        <VBFixedArray(51)> Dim pnm() As Byte ' /* UNIT_NAMET.proceser_name	unsigned char	 */
        <VBFixedArray(7)> Dim TNM() As Byte  ' /* UNIT_NAMET terminal_name	unsigned char	 */

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim pnm(51)
            ReDim TNM(7)
        End Sub
    End Structure
    ''' <summary>
    ''' Holds IHBANK's two byte arrays as 52 + 8 individual Byte fields, so the record contains no
    ''' array references and its bytes sit inline. The indexed properties pnm and TNM give
    ''' array-like access by field number.
    ''' </summary>
    Public Structure IHBANK_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of IHBANK)
        Dim pnm0 As Byte
        Dim pnm1 As Byte
        Dim pnm2 As Byte
        Dim pnm3 As Byte
        Dim pnm4 As Byte
        Dim pnm5 As Byte
        Dim pnm6 As Byte
        Dim pnm7 As Byte
        Dim pnm8 As Byte
        Dim pnm9 As Byte
        Dim pnm10 As Byte
        Dim pnm11 As Byte
        Dim pnm12 As Byte
        Dim pnm13 As Byte
        Dim pnm14 As Byte
        Dim pnm15 As Byte
        Dim pnm16 As Byte
        Dim pnm17 As Byte
        Dim pnm18 As Byte
        Dim pnm19 As Byte
        Dim pnm20 As Byte
        Dim pnm21 As Byte
        Dim pnm22 As Byte
        Dim pnm23 As Byte
        Dim pnm24 As Byte
        Dim pnm25 As Byte
        Dim pnm26 As Byte
        Dim pnm27 As Byte
        Dim pnm28 As Byte
        Dim pnm29 As Byte
        Dim pnm30 As Byte
        Dim pnm31 As Byte
        Dim pnm32 As Byte
        Dim pnm33 As Byte
        Dim pnm34 As Byte
        Dim pnm35 As Byte
        Dim pnm36 As Byte
        Dim pnm37 As Byte
        Dim pnm38 As Byte
        Dim pnm39 As Byte
        Dim pnm40 As Byte
        Dim pnm41 As Byte
        Dim pnm42 As Byte
        Dim pnm43 As Byte
        Dim pnm44 As Byte
        Dim pnm45 As Byte
        Dim pnm46 As Byte
        Dim pnm47 As Byte
        Dim pnm48 As Byte
        Dim pnm49 As Byte
        Dim pnm50 As Byte
        Dim pnm51 As Byte

        ''' <summary>
        ''' Index 0 to 51 selects pnm0 to pnm51. Any other index reads 0 and a write to it is
        ''' dropped.
        ''' </summary>
        Default Property pnm(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return pnm0
                    Case 1
                        Return pnm1
                    Case 2
                        Return pnm2
                    Case 3
                        Return pnm3
                    Case 4
                        Return pnm4
                    Case 5
                        Return pnm5
                    Case 6
                        Return pnm6
                    Case 7
                        Return pnm7
                    Case 8
                        Return pnm8
                    Case 9
                        Return pnm9
                    Case 10
                        Return pnm10
                    Case 11
                        Return pnm11
                    Case 12
                        Return pnm12
                    Case 13
                        Return pnm13
                    Case 14
                        Return pnm14
                    Case 15
                        Return pnm15
                    Case 16
                        Return pnm16
                    Case 17
                        Return pnm17
                    Case 18
                        Return pnm18
                    Case 19
                        Return pnm19
                    Case 20
                        Return pnm20
                    Case 21
                        Return pnm21
                    Case 22
                        Return pnm22
                    Case 23
                        Return pnm23
                    Case 24
                        Return pnm24
                    Case 25
                        Return pnm25
                    Case 26
                        Return pnm26
                    Case 27
                        Return pnm27
                    Case 28
                        Return pnm28
                    Case 29
                        Return pnm29
                    Case 30
                        Return pnm30
                    Case 31
                        Return pnm31
                    Case 32
                        Return pnm32
                    Case 33
                        Return pnm33
                    Case 34
                        Return pnm34
                    Case 35
                        Return pnm35
                    Case 36
                        Return pnm36
                    Case 37
                        Return pnm37
                    Case 38
                        Return pnm38
                    Case 39
                        Return pnm39
                    Case 40
                        Return pnm40
                    Case 41
                        Return pnm41
                    Case 42
                        Return pnm42
                    Case 43
                        Return pnm43
                    Case 44
                        Return pnm44
                    Case 45
                        Return pnm45
                    Case 46
                        Return pnm46
                    Case 47
                        Return pnm47
                    Case 48
                        Return pnm48
                    Case 49
                        Return pnm49
                    Case 50
                        Return pnm50
                    Case 51
                        Return pnm51
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        pnm0 = value
                    Case 1
                        pnm1 = value
                    Case 2
                        pnm2 = value
                    Case 3
                        pnm3 = value
                    Case 4
                        pnm4 = value
                    Case 5
                        pnm5 = value
                    Case 6
                        pnm6 = value
                    Case 7
                        pnm7 = value
                    Case 8
                        pnm8 = value
                    Case 9
                        pnm9 = value
                    Case 10
                        pnm10 = value
                    Case 11
                        pnm11 = value
                    Case 12
                        pnm12 = value
                    Case 13
                        pnm13 = value
                    Case 14
                        pnm14 = value
                    Case 15
                        pnm15 = value
                    Case 16
                        pnm16 = value
                    Case 17
                        pnm17 = value
                    Case 18
                        pnm18 = value
                    Case 19
                        pnm19 = value
                    Case 20
                        pnm20 = value
                    Case 21
                        pnm21 = value
                    Case 22
                        pnm22 = value
                    Case 23
                        pnm23 = value
                    Case 24
                        pnm24 = value
                    Case 25
                        pnm25 = value
                    Case 26
                        pnm26 = value
                    Case 27
                        pnm27 = value
                    Case 28
                        pnm28 = value
                    Case 29
                        pnm29 = value
                    Case 30
                        pnm30 = value
                    Case 31
                        pnm31 = value
                    Case 32
                        pnm32 = value
                    Case 33
                        pnm33 = value
                    Case 34
                        pnm34 = value
                    Case 35
                        pnm35 = value
                    Case 36
                        pnm36 = value
                    Case 37
                        pnm37 = value
                    Case 38
                        pnm38 = value
                    Case 39
                        pnm39 = value
                    Case 40
                        pnm40 = value
                    Case 41
                        pnm41 = value
                    Case 42
                        pnm42 = value
                    Case 43
                        pnm43 = value
                    Case 44
                        pnm44 = value
                    Case 45
                        pnm45 = value
                    Case 46
                        pnm46 = value
                    Case 47
                        pnm47 = value
                    Case 48
                        pnm48 = value
                    Case 49
                        pnm49 = value
                    Case 50
                        pnm50 = value
                    Case 51
                        pnm51 = value
                End Select
            End Set
        End Property

        Public TNM0 As Byte
        Public TNM1 As Byte
        Public TNM2 As Byte
        Public TNM3 As Byte
        Public TNM4 As Byte
        Public TNM5 As Byte
        Public TNM6 As Byte
        Public TNM7 As Byte

        ''' <summary>
        ''' Index 0 to 7 selects TNM0 to TNM7, with the same out-of-range behavior as pnm.
        ''' </summary>
        Public Property TNM(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return TNM0
                    Case 1
                        Return TNM1
                    Case 2
                        Return TNM2
                    Case 3
                        Return TNM3
                    Case 4
                        Return TNM4
                    Case 5
                        Return TNM5
                    Case 6
                        Return TNM6
                    Case 7
                        Return TNM7
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        TNM0 = value
                    Case 1
                        TNM1 = value
                    Case 2
                        TNM2 = value
                    Case 3
                        TNM3 = value
                    Case 4
                        TNM4 = value
                    Case 5
                        TNM5 = value
                    Case 6
                        TNM6 = value
                    Case 7
                        TNM7 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Copies byte by byte through the indexers. fromData's pnm and TNM arrays are read at
        ''' indexes up to 51 and 7, so fromData must be initialized.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As IHBANK) Implements Declare_UTILITY.IDeclareInterface(Of IHBANK).FromManagedData
            For i As Int32 = 0 To 51
                Me.pnm(i) = fromData.pnm(i)
            Next
            For i As Int32 = 0 To 7
                TNM(i) = fromData.TNM(i)
            Next
        End Sub
        Public Sub ToManagedData(ByRef toData As IHBANK) Implements Declare_UTILITY.IDeclareInterface(Of IHBANK).ToManagedData
        End Sub
    End Structure
    ''' <summary>
    ''' A class, not a structure, so assignment shares one instance. The constructor ensures Pnts is
    ''' an empty list rather than Nothing.
    ''' </summary>
    Public Class Cumulative
        Public SX As Double
        Public SY As Double
        Public EX As Double
        Public EY As Double
        Public Direcion As Int32
        Public Vector As Int32
        Public Pnts As List(Of Pnt)
        Public Sub New()
            Pnts = New List(Of Pnt)
            Pnts.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' It has no ToString override, so converting an instance to text gives the type name rather
    ''' than Disp.
    ''' </summary>
    Public Class ComboBoxInt
        Public Property Disp As String
        Public Property Value As Int32
    End Class
    Public Structure AT_Len
        Public SLabel As String
        Public Layer As Int32
        Public X As Double
        Public Y As Double
        Public SColor As Color
        Public SArt As Int32
        Public SComment As String
        Public ELabel As String
        Public Len As Double
        Public EColor As Color
        Public EArt As Int32
        Public Root As Color
    End Structure
    Public Structure AT_Point
        Public Label As String
        Public Layer As Int32
        Public X As Double
        Public Y As Double
        Public Color As Color
        Public Art As Int32
        Public Comment As String
    End Structure
    Public Structure Art_Lay_SpecT
        Dim Color As Int16
    End Structure
    Public Structure CUTR
        Dim flg As Int16
        Dim rno, left_Renamed, top, width, height, D_W As Int16
        Dim D_COL As Int32
    End Structure

    ''' <summary>
    ''' RecTblOldの頃の構成変更データ読込用
    ''' </summary>
    Public Structure ConTblOld
        Dim X As Double
        Dim Y As Double
        Dim F As Int32
        Dim id As Int32
        Dim ly As Int16
        Dim cd As Int16
        Dim NO As Single
        Dim rc As RecTblOld
        Dim rec As Int32
    End Structure
    Public Structure Conduction
        Dim VFlg As Int16
        Dim BTbl() As BranchPTN
        Dim BCNT As Int32
        Dim BInx As Int32
        Dim RTbl() As RP0_TBL
        Dim RCnt As Int32
    End Structure
    ''' <summary>
    ''' Differs from Conduction only in BInx, which is a List(Of Int32) instead of one Int32 and
    ''' stays Nothing until a caller creates it.
    ''' </summary>
    Public Structure ConductionMulti
        Dim VFlg As Int16
        Dim BTbl() As BranchPTN
        Dim BCNT As Int32
        Dim BInx As List(Of Int32)
        Dim RTbl() As RP0_TBL
        Dim RCnt As Int32
    End Structure

    ''' <summary>
    ''' Follows the field order of the Win32 DEVMODE record, with the device and form names held as
    ''' 32-character fixed strings.
    ''' </summary>
    Public Structure DEVMODE_TYPE
        <VBFixedString(32)> Dim dmDeviceName As String
        Dim dmSpecVersion As Int16
        Dim dmDriverVersion As Int16
        Dim dmSize As Int16
        Dim dmDriverExtra As Int16
        Dim dmFields As Int32
        Dim dmOrientation As Int16
        Dim dmPaperSize As Int16
        Dim dmPaperLength As Int16
        Dim dmPaperWidth As Int16
        Dim dmScale As Int16
        Dim dmCopies As Int16
        Dim dmDefaultSource As Int16
        Dim dmPrintQuality As Int16
        Dim dmColor As Int16
        Dim dmDuplex As Int16
        Dim dmYResolution As Int16
        Dim dmTTOption As Int16
        Dim dmCollate As Int16
        <VBFixedString(32)> Dim dmFormName As String
        Dim dmUnusedPadding As Int16
        Dim dmBitsPerPel As Int16
        Dim dmPelsWidth As Int32
        Dim dmPelsHeight As Int32
        Dim dmDisplayFlags As Int32
        Dim dmDisplayFrequency As Int32

    End Structure
    ''' <summary>
    ''' In the Win32 DEVNAMES record, the three offsets count characters from the start of the
    ''' record to zero-terminated names. Here those names sit in the 100-character extra buffer
    ''' after the four header fields.
    ''' </summary>
    Public Structure DEVNAMES_TYPE
        Dim wDriverOffset As Int16
        Dim wDeviceOffset As Int16
        Dim wOutputOffset As Int16
        Dim wDefault As Int16
        <VBFixedString(100)> Dim extra As String
    End Structure
    Public Structure DR_R
        Dim PP As Single
    End Structure

    Public Structure Plane_LayerT
        Dim WireNo As Int16
        Dim SIG As String 'ignore 基板が信号に対して複数の電源グランドを持っていると対応できない
    End Structure

    ''' <summary>
    ''' NM is a fixed 20-character string through VBFixedString; NO is a single byte.
    ''' </summary>
    Public Structure SOU_M
        <VBFixedString(20)> Dim NM As String  '名前
        Dim NO As Byte        '番号
    End Structure
    Public Structure SigNam
        Dim sid As Int32 'ie_ 1998.04.09
        Dim eid As Int32

        ''' <summary>
        ''' A string pointer, as a BSTR is (Mono marshals no BSTR in a record).
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> Dim SIG As String  '信号名
    End Structure
    ''' <summary>
    ''' Seven text fields are fixed at 40 characters and DsnST at 10 through VBFixedString; layer,
    ''' PNum and BMax are Single.
    ''' </summary>
    Public Structure TBoardList
        Dim FSize As Int32  'ファイルサイズ
        Dim layer, PNum, BMax As Single 'レイヤー,パターン数,基板の再利用数
        <VBFixedString(40)> Dim BName As String  '基板名
        <VBFixedString(40)> Dim UsrName As String '登録者名
        <VBFixedString(40)> Dim DsnName As String '設計者名
        <VBFixedString(40)> Dim BMNo As String  '基板管理番号
        <VBFixedString(40)> Dim DsnNo As String '設計者番号
        <VBFixedString(40)> Dim Comm1, Comm2 As String  'コメント
        <VBFixedString(10)> Dim DsnST As String  '設計ステージ
    End Structure
    Public Structure TNetUpSet
        Dim Index As Int32
        Dim Kind As Int16    '必ず検索されるのでソートを行う
        Dim SFLG As Int16
        Dim X As Double
        Dim Y As Double
    End Structure
    Public Structure TSockRec
        Dim Proc As Int16
        Dim Kind As Int16
        Dim Number As Int32
        Dim Some As Int32
    End Structure
    Public Structure TTmpMv
        Dim Idx As Int32
        Dim X As Double
        Dim Y As Double
    End Structure
    Public Structure TTmpRec
        Dim Kind As Int16
        Dim layer As Int32
        Dim DtIndex, OrgIndex As Single
    End Structure
    Public Structure TprSqr
        Dim pt1 As Pnt
        Dim pt2 As Pnt
        Dim sr As Int16
        Dim er As Int16
        Dim csr As Int16
        Dim cer As Int16
    End Structure

    Public Structure VGTbl
        Dim X As Double
        Dim Y As Double
        Dim F As Int32
    End Structure
    Public Structure VGTbl2
        Dim X As Double
        Dim Y As Double
        Dim F As Int32
        Dim N As Int32
    End Structure
    Public Structure VecTblN
        Dim x1, y1, x2, y2 As Double
    End Structure

    Public Structure Wire_Lay_SpecT
        Dim ArtLay As Int16
        Dim pn As Int16
    End Structure
    Public Structure XY00
        Dim x1, y1, x2, y2 As Double
    End Structure

    Public Structure EquTbl
        Dim TYP As Int32
        Dim pln As Single
        Dim tol As Single
        Dim gap As Single
    End Structure
    Public Structure FloatPTN
        Dim fg As Int16
        Dim tp As Int16
        Dim cx As Double
        Dim cy As Double
        Dim rc As RecTbl
    End Structure
    ''' <summary>
    ''' dt is a TFDATA array that nothing here allocates; ct, SP and EP are plain Int32 fields kept
    ''' beside it.
    ''' </summary>
    Public Structure HalfWay
        Dim ct As Int32
        Dim dt() As TFDATA
        Dim SP As Int32
        Dim EP As Int32
        Dim md As Int16
        Dim PS As Int16
        Dim dw As Int16
    End Structure
    Public Structure Innertbl
        Dim flg As Int16
        Dim px As Double
        Dim py As Double
        Dim cd As Int16
        Dim LNO As Int16
        Dim rec As RecTbl
        Dim rc As Single
        Dim dt() As TFDATA
        Dim ct As Int16
        Dim ly As Int16
    End Structure
    ''' <summary>
    ''' Every value is explicit, so members can be added or removed without renumbering the others.
    ''' Placeholders hold 16, 32 and 48.
    ''' </summary>
    ''' <summary>
    ''' DC_TBL.typ (アパーチャ形状).
    ''' </summary>
    Public Enum COMMAND_TYPE As Short
        Custom_symbol = 15      ' カスタムシンボル (R(0) = CAPMDTable の NameNo)
    End Enum
    ''' <summary>
    ''' Every value is explicit. Pusher, TwoBackup, Pattern3D and Cloud are aliases equal to 4, 9,
    ''' 11 and 57. TestPad (43) and テストパッド (17) are separate values, not aliases of each other.
    ''' </summary>
    Public Enum KeyOption As Integer
        同時並行設計 = 1
        ダブルモニタ = 2
        特殊配線 = 3
        押しのけ配線 = 4
        部品表入力 = 5
        圧縮保存 = 6
        カットイメージ = 7
        長穴DRC = 8
        自動バックアップ = 9
        ネット変換 = 10
        _3D表示 = 11
        CR変換 = 12
        高崎部品 = 13
        CR_IN = 14
        CR_OUT = 15
        _空き1_ = 16
        テストパッド = 17
        EXP_View = 18
        ALG_View = 19
        DSN_OUT = 20
        PWS_View = 21
        DSN_View = 22
        GBR_NC_View = 23
        DSN_IN = 24
        MITS = 25
        GNMA_View = 26
        ODBG_OUT = 27
        PELRANO_SIM = 28
        GBR_IN = 29
        自動ベタ = 30
        時間カウンタ = 31
        _空き2_ = 32
        EXP_OUT = 33
        EXP_IN = 34
        ALG_OUT = 35
        Mount_View = 36
        Router_OUT = 37
        BD_IN = 38
        BD_OUT = 39
        PELRANO_SIM_View = 40
        BD_View = 41
        PWS_BackAnno = 42
        TestPad = 43
        ロゴ生成 = 44
        ODB_OUT = 45
        ODB_IN = 46
        エッチング = 47
        _空き3_ = 48
        IDF_IO = 49
        回路図編集 = 50
        俺のCAD2層 = 51
        俺のCAD4層 = 52
        俺のCAD2層_Model = 53
        俺のCAD4層_Model = 54
        俺のCAD_部品生成 = 55
        自動配線 = 56
        貸出ネット認証 = 57
        Schematicネット認証 = 58
        多言語化 = 59
        Pusher = 押しのけ配線
        TwoBackup = 自動バックアップ
        Pattern3D = _3D表示
        Cloud = 貸出ネット認証
        PLATEING = 60
        StackUp = 61
        VW_Extend = 62
        ArcSmooth = 63
        '// 64 以上はキーのビットにない (CheckOption の分岐のみ)
        Format_ODB = 64
        Command_line_Select = 65
        Command_line_Output = 66
        Command_line_Insert = 67
        Command_line_Delete = 68
        COMMAND_Output = 69
    End Enum
    ''' <summary>
    ''' Same field order as the Win32 MEMORYSTATUS record: eight 32-bit fields, 32 bytes in all. The
    ''' API expects dwLength to hold that size before the call.
    ''' </summary>
    Public Structure MEMORYSTATUS
        Dim dwLength As Int32
        Dim dwMemoryLoad As Int32
        Dim dwTotalPhys As Int32
        Dim dwAvailPhys As Int32
        Dim dwTotalPageFile As Int32
        Dim dwAvailPageFile As Int32
        Dim dwTotalVirtual As Int32
        Dim dwAvailVirtual As Int32
    End Structure
    ''' <summary>
    ''' A 64-bit value held as two Int32 fields, hv and lv; DspDrc2 carries one of these.
    ''' </summary>
    Public Structure Mask64
        Dim hv As Int32
        Dim lv As Int32
    End Structure
    ''' <summary>
    ''' Five Int16 values and no arrays; NSPRO_MONITOR_INFO embeds it without any Initialize step.
    ''' </summary>
    Public Structure NSPRO_KEY_MONITOR_INFO
        Dim devID As Int16
        Dim hrdLmt As Int16
        Dim LicInUse As Int16
        Dim numTimedOut As Int16
        Dim highestUse As Int16
    End Structure
    ''' <summary>
    ''' Four one-byte fields in the Win32 PALETTEENTRY layout, repeated 256 times inside LOGPALETTE.
    ''' </summary>
    Public Structure PALETTEENTRY
        Dim peRed As Byte
        Dim peGreen As Byte
        Dim peBlue As Byte
        Dim peFlags As Byte
    End Structure
    Public Structure PP_Tbl
        Dim prt As String
        Dim KAIRO As String
        Dim ref1 As String
        Dim ref2 As String
    End Structure
    ''' <summary>
    ''' Follows the field order of the Win32 PRINTDLG record, with handles and callbacks held as
    ''' Int32 and template names as String.
    ''' </summary>
    Public Structure PRINTDLG_TYPE
        Dim lStructSize As Int32
        Dim hwndOwner As Int32
        Dim hDevMode As Int32
        Dim hDevNames As Int32
        Dim hdc As Int32
        Dim flags As Int32
        Dim nFromPage As Int16
        Dim nToPage As Int16
        Dim nMinPage As Int16
        Dim nMaxPage As Int16
        Dim nCopies As Int16
        Dim hInstance As Int32
        Dim lCustData As Int32
        Dim lpfnPrintHook As Int32
        Dim lpfnSetupHook As Int32
        Dim lpPrintTemplateName As String
        Dim lpSetupTemplateName As String
        Dim hPrintTemplate As Int32
        Dim hSetupTemplate As Int32
    End Structure
    Public Structure PRecTbl
        Dim clr As Int16
        Dim CNT As Int32
        Dim rpt() As RecTbl
    End Structure
    Public Structure PairPin
        Dim ref As String
        Dim pin As String
        Dim rec As Int16
        Dim net As Int32
    End Structure
    Public Structure PckData
        Dim PIC As Int32
        Dim SEL As Int32
        Dim GRP As Int32
        Dim lay As Int32
        Dim DCD As Int32
        Dim prt As Int32
        Dim cld As Int32
        Dim pnf As Int32
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        ''' <summary>
        ''' Marshalled as an inline buffer of 32 characters (ByValTStr). Longer text is cut to 31
        ''' characters, because one slot is kept for the terminator.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32), VBFixedArray(31)> Dim TYP As String
    End Structure
    Public Structure PinInf
        Dim ref As String
        Dim pin As String
        Dim SIG As String
        Dim rec As RecTbl
        Dim cx As Double
        Dim cy As Double
        Dim ly As Int32
        Dim NO As Int32
        Dim F As Int32
    End Structure
    Public Structure PshTbl
        Dim fg As Int32
        Dim od As Single
        Dim nd As Single
    End Structure
    ''' <summary>
    ''' Win32 RECT layout; left and right carry _Renamed suffixes but keep the same positions.
    ''' </summary>
    Public Structure RECT
        Dim left_Renamed As Int32
        Dim top As Int32
        Dim Right_Renamed As Int32
        Dim Bottom As Int32
    End Structure
    Public Structure REF_WK_Renamed
        Dim pnm As String
        Dim PNM2 As String
        Dim flg As String
        Dim ref1 As String
        Dim ref2 As String
    End Structure
    Public Structure RecTbl3
        Dim rc As RecTbl2
        Dim sd As RecTbl2
    End Structure
    Public Structure RecTblOld
        Dim fid As Single
        Dim bsr As Single
        Dim ber As Single
        Dim psr As Single
        Dim PER As Single
    End Structure
    ''' <summary>
    ''' Win32 SECURITY_ATTRIBUTES field order. nLength is expected to hold the record size, 12 bytes
    ''' for three Int32 fields.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Int32
        Dim lpSecurityDescriptor As Int32
        Dim bInheritHandle As Int32
    End Structure
    ''' <summary>
    ''' Field order of the Win32 SHELLEXECUTEINFO record. cbSize is expected to hold the record's
    ''' marshalled size before the call.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        Dim cbSize As Int32
        Dim fMask As Int32
        Dim hwnd As Int32
        Dim lpVerb As String
        Dim lpFile As String
        Dim lpParameters As String
        Dim lpDirectory As String
        Dim nShow As Int32
        Dim hInstApp As Int32
        Dim lpIDList As Int32
        Dim lpClass As String
        Dim hkeyClass As Int32
        Dim dwHotKey As Int32
        Dim hIcon As Int32
        Dim hProcess As Int32
    End Structure
    ''' <summary>
    ''' The numbers leave gaps. Inner signal layers use 31 to 41, inner power layers 61 to 70 and
    ''' inner ground layers 91 to 99, with 205 set apart, so 内層電源3 is 63 and 内層グランド3 is 93. Casting
    ''' an unassigned number such as 50 raises no error; the result matches no named member.
    ''' </summary>
    Public Enum ZNoValue As Integer
        基板外形 = 1
        部品面パターン = 2
        部品面シルク = 3
        部品面レジスト = 4
        部品面ペイスト = 5
        部品面パターン禁止 = 6
        部品面配置禁止 = 7
        部品面ビア禁止 = 8
        部品面COC = 9
        部品面高さ制限 = 10
        部品部品面寸法 = 11
        半田面パターン = 12
        半田面シルク = 13
        半田面レジスト = 14
        半田面ペイスト = 15
        半田面パターン禁止 = 16
        半田面配置禁止 = 17
        半田面ビア禁止 = 18
        半田面COC = 19
        半田面高さ制限 = 20
        部品半田面寸法 = 21
        ドリル情報 = 22
        外形加工 = 23
        寸法線 = 24
        位置合わせ = 25
        ビア禁止 = 26
        共通外層パタン禁止 = 27
        共通内層パタン禁止 = 28
        共通パタン禁止 = 29
        共通配置禁止 = 30
        内層信号1 = 31
        内層信号2 = 32
        内層信号3 = 33
        内層信号4 = 34
        内層信号5 = 35
        内層信号6 = 36
        内層信号7 = 37
        内層信号8 = 38
        内層信号9 = 39
        内層信号10 = 40
        内層信号11 = 41
        内層電源1 = 61
        内層電源2 = 62
        内層電源3 = 63
        内層電源4 = 64
        内層電源5 = 65
        内層電源6 = 66
        内層電源7 = 67
        内層電源8 = 68
        内層電源9 = 69
        内層電源10 = 70
        内層グランド1 = 91
        内層グランド2 = 92
        内層グランド3 = 93
        内層グランド4 = 94
        内層グランド5 = 95
        内層グランド6 = 96
        内層グランド7 = 97
        内層グランド8 = 98
        内層グランド9 = 99
        共通レジスト = 205
    End Enum
    ''' <summary>
    ''' Field order of the Win32 BROWSEINFO record used by the folder-browse dialog, with pointers
    ''' and handles held as Int32.
    ''' </summary>
    Public Structure typBROWSEINFO
        Dim hwndOwner As Int32
        Dim pidlRoot As Int32
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlag As Int32
        Dim lpfn As Int32
        Dim lParam As Int32
        Dim iImage As Int32
    End Structure
End Module
