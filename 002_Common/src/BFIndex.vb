''' <summary>
''' Holds a 208-byte record, BFIndex, whose fields sit at fixed byte offsets, and two sequential
''' structures, BFIndexO and BF_IX1, built from fixed-size arrays. BFIndex gives each array element
''' its own named field and exposes the elements through index properties that map an index to a
''' field with Select Case. Its *_String properties move a byte block through a zero-filled buffer
''' with StringUtility.GetStr or PutStr. Module constants set every array length, both for the
''' BFIndex accessors and for the VBFixedArray bounds of BFIndexO and BF_IX1, so one constant change
''' reaches all three structures. Initialize and InitializeControlData reset every BFIndex field
''' except B_NO, while BFIndexO and BF_IX1 need Initialize before use because their arrays start as
''' Nothing.
''' </summary>
Public Module BFIndex_MODULE
    ''' <summary>
    ''' The explicit offsets below fill bytes 0 to 207 with no overlap and no gap, ending at S_NM23
    ''' on byte 207, so widening any field means shifting every offset after it and raising Size to
    ''' match.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Explicit, Size:=208)>
    Structure BFIndex
        Implements IPrimitiveData
        ''' <summary>
        ''' Initialize sets this to Common.FLG.USED and InitializeControlData sets it to 0.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(0)> Public flg As Byte
        ''' <summary>
        ''' Holds Common.REC_ID.BUILDING after Initialize and Common.REC_ID.CONTROL_DATA after
        ''' InitializeControlData, so it tells which of the two resets shaped the record.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(1)> Public IID As Byte
        <Runtime.InteropServices.FieldOffset(2)> Public BTYP As Byte
        <Runtime.InteropServices.FieldOffset(3)> Public HFLG As Byte
        ''' <summary>
        ''' Bytes 4 to 51 hold six pairs of Singles (SP, EP, x1, y1, x2, y2) at 8 bytes per pair,
        ''' element 0 first, each pair read and written through the matching index property.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(4)> Public SP0 As Single
        <Runtime.InteropServices.FieldOffset(8)> Public SP1 As Single
        <Runtime.InteropServices.FieldOffset(12)> Public EP0 As Single
        <Runtime.InteropServices.FieldOffset(16)> Public EP1 As Single
        <Runtime.InteropServices.FieldOffset(20)> Public x10 As Single
        <Runtime.InteropServices.FieldOffset(24)> Public x11 As Single
        <Runtime.InteropServices.FieldOffset(28)> Public y10 As Single
        <Runtime.InteropServices.FieldOffset(32)> Public y11 As Single
        <Runtime.InteropServices.FieldOffset(36)> Public x20 As Single
        <Runtime.InteropServices.FieldOffset(40)> Public x21 As Single
        <Runtime.InteropServices.FieldOffset(44)> Public y20 As Single
        <Runtime.InteropServices.FieldOffset(48)> Public y21 As Single
        ''' <summary>
        ''' YMD1 takes bytes 52 to 61 and YMD2 takes bytes 62 to 71, ten bytes each; the digit after
        ''' the first 1 or 2 is the element index, so YMD21 is YMD2(1), not part of YMD1.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(52)> Public YMD10 As Byte
        <Runtime.InteropServices.FieldOffset(53)> Public YMD11 As Byte
        <Runtime.InteropServices.FieldOffset(54)> Public YMD12 As Byte
        <Runtime.InteropServices.FieldOffset(55)> Public YMD13 As Byte
        <Runtime.InteropServices.FieldOffset(56)> Public YMD14 As Byte
        <Runtime.InteropServices.FieldOffset(57)> Public YMD15 As Byte
        <Runtime.InteropServices.FieldOffset(58)> Public YMD16 As Byte
        <Runtime.InteropServices.FieldOffset(59)> Public YMD17 As Byte
        <Runtime.InteropServices.FieldOffset(60)> Public YMD18 As Byte
        <Runtime.InteropServices.FieldOffset(61)> Public YMD19 As Byte
        <Runtime.InteropServices.FieldOffset(62)> Public YMD20 As Byte
        <Runtime.InteropServices.FieldOffset(63)> Public YMD21 As Byte
        <Runtime.InteropServices.FieldOffset(64)> Public YMD22 As Byte
        <Runtime.InteropServices.FieldOffset(65)> Public YMD23 As Byte
        <Runtime.InteropServices.FieldOffset(66)> Public YMD24 As Byte
        <Runtime.InteropServices.FieldOffset(67)> Public YMD25 As Byte
        <Runtime.InteropServices.FieldOffset(68)> Public YMD26 As Byte
        <Runtime.InteropServices.FieldOffset(69)> Public YMD27 As Byte
        <Runtime.InteropServices.FieldOffset(70)> Public YMD28 As Byte
        <Runtime.InteropServices.FieldOffset(71)> Public YMD29 As Byte
        ''' <summary>
        ''' Single at bytes 72 to 75; both reset methods set it to 0.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(72)> Public h As Single
        <Runtime.InteropServices.FieldOffset(76)> Public BZ As Byte
        ''' <summary>
        ''' Initialize sets this to JUMPER_STATUS.OFF and InitializeControlData to 0; BFIndexO keeps
        ''' the same byte position under the name DMY1.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(77)> Public JUMPER As Byte
        ''' <summary>
        ''' Short at bytes 78 and 79, which keeps B_NO on the 4-byte boundary at 80.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(78)> Public TNO As Short
        ''' <summary>
        ''' Neither Initialize nor InitializeControlData assigns B_NO, so a reset leaves its prior
        ''' value in place.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(80)> Public B_NO As Single
        ''' <summary>
        ''' B_NM spans bytes 84 to 135, 52 bytes, matching the public B_NM_Size; BFIndexO gives the
        ''' same name only 20 bytes.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(84)> Public B_NM0 As Byte
        <Runtime.InteropServices.FieldOffset(85)> Public B_NM1 As Byte
        <Runtime.InteropServices.FieldOffset(86)> Public B_NM2 As Byte
        <Runtime.InteropServices.FieldOffset(87)> Public B_NM3 As Byte
        <Runtime.InteropServices.FieldOffset(88)> Public B_NM4 As Byte
        <Runtime.InteropServices.FieldOffset(89)> Public B_NM5 As Byte
        <Runtime.InteropServices.FieldOffset(90)> Public B_NM6 As Byte
        <Runtime.InteropServices.FieldOffset(91)> Public B_NM7 As Byte
        <Runtime.InteropServices.FieldOffset(92)> Public B_NM8 As Byte
        <Runtime.InteropServices.FieldOffset(93)> Public B_NM9 As Byte
        <Runtime.InteropServices.FieldOffset(94)> Public B_NM10 As Byte
        <Runtime.InteropServices.FieldOffset(95)> Public B_NM11 As Byte
        <Runtime.InteropServices.FieldOffset(96)> Public B_NM12 As Byte
        <Runtime.InteropServices.FieldOffset(97)> Public B_NM13 As Byte
        <Runtime.InteropServices.FieldOffset(98)> Public B_NM14 As Byte
        <Runtime.InteropServices.FieldOffset(99)> Public B_NM15 As Byte
        <Runtime.InteropServices.FieldOffset(100)> Public B_NM16 As Byte
        <Runtime.InteropServices.FieldOffset(101)> Public B_NM17 As Byte
        <Runtime.InteropServices.FieldOffset(102)> Public B_NM18 As Byte
        <Runtime.InteropServices.FieldOffset(103)> Public B_NM19 As Byte
        <Runtime.InteropServices.FieldOffset(104)> Public B_NM20 As Byte
        <Runtime.InteropServices.FieldOffset(105)> Public B_NM21 As Byte
        <Runtime.InteropServices.FieldOffset(106)> Public B_NM22 As Byte
        <Runtime.InteropServices.FieldOffset(107)> Public B_NM23 As Byte
        <Runtime.InteropServices.FieldOffset(108)> Public B_NM24 As Byte
        <Runtime.InteropServices.FieldOffset(109)> Public B_NM25 As Byte
        <Runtime.InteropServices.FieldOffset(110)> Public B_NM26 As Byte
        <Runtime.InteropServices.FieldOffset(111)> Public B_NM27 As Byte
        <Runtime.InteropServices.FieldOffset(112)> Public B_NM28 As Byte
        <Runtime.InteropServices.FieldOffset(113)> Public B_NM29 As Byte
        <Runtime.InteropServices.FieldOffset(114)> Public B_NM30 As Byte
        <Runtime.InteropServices.FieldOffset(115)> Public B_NM31 As Byte
        <Runtime.InteropServices.FieldOffset(116)> Public B_NM32 As Byte
        <Runtime.InteropServices.FieldOffset(117)> Public B_NM33 As Byte
        <Runtime.InteropServices.FieldOffset(118)> Public B_NM34 As Byte
        <Runtime.InteropServices.FieldOffset(119)> Public B_NM35 As Byte
        <Runtime.InteropServices.FieldOffset(120)> Public B_NM36 As Byte
        <Runtime.InteropServices.FieldOffset(121)> Public B_NM37 As Byte
        <Runtime.InteropServices.FieldOffset(122)> Public B_NM38 As Byte
        <Runtime.InteropServices.FieldOffset(123)> Public B_NM39 As Byte
        <Runtime.InteropServices.FieldOffset(124)> Public B_NM40 As Byte
        <Runtime.InteropServices.FieldOffset(125)> Public B_NM41 As Byte
        <Runtime.InteropServices.FieldOffset(126)> Public B_NM42 As Byte
        <Runtime.InteropServices.FieldOffset(127)> Public B_NM43 As Byte
        <Runtime.InteropServices.FieldOffset(128)> Public B_NM44 As Byte
        <Runtime.InteropServices.FieldOffset(129)> Public B_NM45 As Byte
        <Runtime.InteropServices.FieldOffset(130)> Public B_NM46 As Byte
        <Runtime.InteropServices.FieldOffset(131)> Public B_NM47 As Byte
        <Runtime.InteropServices.FieldOffset(132)> Public B_NM48 As Byte
        <Runtime.InteropServices.FieldOffset(133)> Public B_NM49 As Byte
        <Runtime.InteropServices.FieldOffset(134)> Public B_NM50 As Byte
        <Runtime.InteropServices.FieldOffset(135)> Public B_NM51 As Byte
        ''' <summary>
        ''' Offset 136 is a multiple of 8, so the four Doubles (mx0, mx1, my_Renamed0, my_Renamed1)
        ''' sit on 8-byte boundaries through byte 167.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(136)> Public mx0 As Double
        <Runtime.InteropServices.FieldOffset(144)> Public mx1 As Double
        <Runtime.InteropServices.FieldOffset(152)> Public my_Renamed0 As Double
        <Runtime.InteropServices.FieldOffset(160)> Public my_Renamed1 As Double
        ''' <summary>
        ''' GT takes bytes 168 to 175 and VT bytes 176 to 183; BFIndex has no string property for
        ''' either, so they are reached only byte by byte.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(168)> Public GT0 As Byte
        <Runtime.InteropServices.FieldOffset(169)> Public GT1 As Byte
        <Runtime.InteropServices.FieldOffset(170)> Public GT2 As Byte
        <Runtime.InteropServices.FieldOffset(171)> Public GT3 As Byte
        <Runtime.InteropServices.FieldOffset(172)> Public GT4 As Byte
        <Runtime.InteropServices.FieldOffset(173)> Public GT5 As Byte
        <Runtime.InteropServices.FieldOffset(174)> Public GT6 As Byte
        <Runtime.InteropServices.FieldOffset(175)> Public GT7 As Byte
        <Runtime.InteropServices.FieldOffset(176)> Public VT0 As Byte
        <Runtime.InteropServices.FieldOffset(177)> Public VT1 As Byte
        <Runtime.InteropServices.FieldOffset(178)> Public VT2 As Byte
        <Runtime.InteropServices.FieldOffset(179)> Public VT3 As Byte
        <Runtime.InteropServices.FieldOffset(180)> Public VT4 As Byte
        <Runtime.InteropServices.FieldOffset(181)> Public VT5 As Byte
        <Runtime.InteropServices.FieldOffset(182)> Public VT6 As Byte
        <Runtime.InteropServices.FieldOffset(183)> Public VT7 As Byte
        ''' <summary>
        ''' S_NM spans bytes 184 to 207; S_NM_String treats S_NM0 as a marker byte and S_NM1 to
        ''' S_NM23 as the text, so at most 23 text bytes are stored.
        ''' </summary>
        <Runtime.InteropServices.FieldOffset(184)> Public S_NM0 As Byte
        <Runtime.InteropServices.FieldOffset(185)> Public S_NM1 As Byte
        <Runtime.InteropServices.FieldOffset(186)> Public S_NM2 As Byte
        <Runtime.InteropServices.FieldOffset(187)> Public S_NM3 As Byte
        <Runtime.InteropServices.FieldOffset(188)> Public S_NM4 As Byte
        <Runtime.InteropServices.FieldOffset(189)> Public S_NM5 As Byte
        <Runtime.InteropServices.FieldOffset(190)> Public S_NM6 As Byte
        <Runtime.InteropServices.FieldOffset(191)> Public S_NM7 As Byte
        <Runtime.InteropServices.FieldOffset(192)> Public S_NM8 As Byte
        <Runtime.InteropServices.FieldOffset(193)> Public S_NM9 As Byte
        <Runtime.InteropServices.FieldOffset(194)> Public S_NM10 As Byte
        <Runtime.InteropServices.FieldOffset(195)> Public S_NM11 As Byte
        <Runtime.InteropServices.FieldOffset(196)> Public S_NM12 As Byte
        <Runtime.InteropServices.FieldOffset(197)> Public S_NM13 As Byte
        <Runtime.InteropServices.FieldOffset(198)> Public S_NM14 As Byte
        <Runtime.InteropServices.FieldOffset(199)> Public S_NM15 As Byte
        <Runtime.InteropServices.FieldOffset(200)> Public S_NM16 As Byte
        <Runtime.InteropServices.FieldOffset(201)> Public S_NM17 As Byte
        <Runtime.InteropServices.FieldOffset(202)> Public S_NM18 As Byte
        <Runtime.InteropServices.FieldOffset(203)> Public S_NM19 As Byte
        <Runtime.InteropServices.FieldOffset(204)> Public S_NM20 As Byte
        <Runtime.InteropServices.FieldOffset(205)> Public S_NM21 As Byte
        <Runtime.InteropServices.FieldOffset(206)> Public S_NM22 As Byte
        <Runtime.InteropServices.FieldOffset(207)> Public S_NM23 As Byte
        ''' <summary>
        ''' Each *_GetLength returns a module constant, and every loop in this structure uses it as
        ''' its bound, so the constant must equal the number of named fields and Case branches
        ''' behind the property.
        ''' </summary>
        Public Function SP_GetLength() As Integer
            Return SP_Size
        End Function
        ''' <summary>
        ''' As the Default property, SP lets a caller write rec(0) for rec.SP(0); the reset loops in
        ''' Initialize and InitializeControlData go through it like the other index properties.
        ''' </summary>
        Default Property SP(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return SP0
                    Case 1 : Return SP1
                    ' Any index outside 0 and 1 reads as 0, for example SP(2) or SP(-1), which
                    ' cannot be told apart from a stored 0.
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                ' With no Case Else, a write to an index outside the range is dropped without an
                ' error; every index property here follows the same rule.
                Select Case index
                    Case 0 : SP0 = Value
                    Case 1 : SP1 = Value
                End Select
            End Set
        End Property
        Public Function EP_GetLength() As Integer
            Return EP_Size
        End Function
        ''' <summary>
        ''' Same two-field mapping as SP, over EP0 and EP1, without being the default property.
        ''' </summary>
        Public Property EP(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return EP0
                    Case 1 : Return EP1
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                Select Case index
                    Case 0 : EP0 = Value
                    Case 1 : EP1 = Value
                End Select
            End Set
        End Property
        Public Function x1_GetLength() As Integer
            Return x1_Size
        End Function
        ''' <summary>
        ''' x1, y1, x2 and y2 repeat the SP pattern over their own pairs of Singles: index 0 or 1
        ''' picks a field, anything else reads 0 and writes nothing.
        ''' </summary>
        Public Property x1(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return x10
                    Case 1 : Return x11
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                Select Case index
                    Case 0 : x10 = Value
                    Case 1 : x11 = Value
                End Select
            End Set
        End Property
        Public Function y1_GetLength() As Integer
            Return y1_Size
        End Function
        Public Property y1(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return y10
                    Case 1 : Return y11
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                Select Case index
                    Case 0 : y10 = Value
                    Case 1 : y11 = Value
                End Select
            End Set
        End Property
        Public Function x2_GetLength() As Integer
            Return x2_Size
        End Function
        Public Property x2(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return x20
                    Case 1 : Return x21
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                Select Case index
                    Case 0 : x20 = Value
                    Case 1 : x21 = Value
                End Select
            End Set
        End Property
        Public Function y2_GetLength() As Integer
            Return y2_Size
        End Function
        Public Property y2(ByVal index As Integer) As Single
            Get
                Select Case index
                    Case 0 : Return y20
                    Case 1 : Return y21
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Single)
                Select Case index
                    Case 0 : y20 = Value
                    Case 1 : y21 = Value
                End Select
            End Set
        End Property
        Public Property YMD1_String() As String
            Get
                ' The buffer is sized from YMD1_GetLength, so it holds exactly the ten field bytes
                ' in index order before GetStr decodes them.
                Dim buf(YMD1_GetLength() - 1) As Byte
                For i As Integer = 0 To YMD1_GetLength() - 1
                    buf(i) = YMD1(i)
                Next
                Return StringUtility.GetStr(buf)
            End Get
            Set(ByVal Value As String)
                ' A new Byte array is zero-filled, so any bytes PutStr leaves unwritten reach the
                ' fields as 0; the loop then overwrites all ten bytes, clearing whatever the field
                ' held before.
                Dim buf(YMD1_GetLength() - 1) As Byte
                StringUtility.PutStr(Value, buf)
                For i As Integer = 0 To YMD1_GetLength() - 1
                    YMD1(i) = buf(i)
                Next
            End Set
        End Property
        Public Function YMD1_GetLength() As Integer
            Return YMD1_Size
        End Function
        ''' <summary>
        ''' Indexes 0 to 9 map to YMD10 to YMD19; YMD1(10) returns 0 rather than reaching YMD20,
        ''' which belongs to YMD2.
        ''' </summary>
        Public Property YMD1(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return YMD10
                    Case 1 : Return YMD11
                    Case 2 : Return YMD12
                    Case 3 : Return YMD13
                    Case 4 : Return YMD14
                    Case 5 : Return YMD15
                    Case 6 : Return YMD16
                    Case 7 : Return YMD17
                    Case 8 : Return YMD18
                    Case 9 : Return YMD19
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : YMD10 = Value
                    Case 1 : YMD11 = Value
                    Case 2 : YMD12 = Value
                    Case 3 : YMD13 = Value
                    Case 4 : YMD14 = Value
                    Case 5 : YMD15 = Value
                    Case 6 : YMD16 = Value
                    Case 7 : YMD17 = Value
                    Case 8 : YMD18 = Value
                    Case 9 : YMD19 = Value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Same buffer round trip as YMD1_String, over bytes 62 to 71.
        ''' </summary>
        Public Property YMD2_String() As String
            Get
                Dim buf(YMD2_GetLength() - 1) As Byte
                For i As Integer = 0 To YMD2_GetLength() - 1
                    buf(i) = YMD2(i)
                Next
                Return StringUtility.GetStr(buf)
            End Get
            Set(ByVal Value As String)
                Dim buf(YMD2_GetLength() - 1) As Byte
                StringUtility.PutStr(Value, buf)
                For i As Integer = 0 To YMD2_GetLength() - 1
                    YMD2(i) = buf(i)
                Next
            End Set
        End Property
        Public Function YMD2_GetLength() As Integer
            Return YMD2_Size
        End Function
        ''' <summary>
        ''' Indexes 0 to 9 map to YMD20 to YMD29; out-of-range reads give 0 and writes are dropped.
        ''' </summary>
        Public Property YMD2(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return YMD20
                    Case 1 : Return YMD21
                    Case 2 : Return YMD22
                    Case 3 : Return YMD23
                    Case 4 : Return YMD24
                    Case 5 : Return YMD25
                    Case 6 : Return YMD26
                    Case 7 : Return YMD27
                    Case 8 : Return YMD28
                    Case 9 : Return YMD29
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : YMD20 = Value
                    Case 1 : YMD21 = Value
                    Case 2 : YMD22 = Value
                    Case 3 : YMD23 = Value
                    Case 4 : YMD24 = Value
                    Case 5 : YMD25 = Value
                    Case 6 : YMD26 = Value
                    Case 7 : YMD27 = Value
                    Case 8 : YMD28 = Value
                    Case 9 : YMD29 = Value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Same buffer round trip as YMD1_String, but over all 52 B_NM bytes, so the text can be
        ''' longer than the 20-byte B_NM in BFIndexO.
        ''' </summary>
        Public Property B_NM_String() As String
            Get
                Dim buf(B_NM_GetLength() - 1) As Byte
                For i As Integer = 0 To B_NM_GetLength() - 1
                    buf(i) = B_NM(i)
                Next
                Return StringUtility.GetStr(buf)
            End Get
            Set(ByVal Value As String)
                Dim buf(B_NM_GetLength() - 1) As Byte
                StringUtility.PutStr(Value, buf)
                For i As Integer = 0 To B_NM_GetLength() - 1
                    B_NM(i) = buf(i)
                Next
            End Set
        End Property
        Public Function B_NM_GetLength() As Integer
            Return B_NM_Size
        End Function
        ''' <summary>
        ''' Indexes 0 to 51 map one to one onto B_NM0 to B_NM51; index 52 and above read 0.
        ''' </summary>
        Public Property B_NM(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return B_NM0
                    Case 1 : Return B_NM1
                    Case 2 : Return B_NM2
                    Case 3 : Return B_NM3
                    Case 4 : Return B_NM4
                    Case 5 : Return B_NM5
                    Case 6 : Return B_NM6
                    Case 7 : Return B_NM7
                    Case 8 : Return B_NM8
                    Case 9 : Return B_NM9
                    Case 10 : Return B_NM10
                    Case 11 : Return B_NM11
                    Case 12 : Return B_NM12
                    Case 13 : Return B_NM13
                    Case 14 : Return B_NM14
                    Case 15 : Return B_NM15
                    Case 16 : Return B_NM16
                    Case 17 : Return B_NM17
                    Case 18 : Return B_NM18
                    Case 19 : Return B_NM19
                    Case 20 : Return B_NM20
                    Case 21 : Return B_NM21
                    Case 22 : Return B_NM22
                    Case 23 : Return B_NM23
                    Case 24 : Return B_NM24
                    Case 25 : Return B_NM25
                    Case 26 : Return B_NM26
                    Case 27 : Return B_NM27
                    Case 28 : Return B_NM28
                    Case 29 : Return B_NM29
                    Case 30 : Return B_NM30
                    Case 31 : Return B_NM31
                    Case 32 : Return B_NM32
                    Case 33 : Return B_NM33
                    Case 34 : Return B_NM34
                    Case 35 : Return B_NM35
                    Case 36 : Return B_NM36
                    Case 37 : Return B_NM37
                    Case 38 : Return B_NM38
                    Case 39 : Return B_NM39
                    Case 40 : Return B_NM40
                    Case 41 : Return B_NM41
                    Case 42 : Return B_NM42
                    Case 43 : Return B_NM43
                    Case 44 : Return B_NM44
                    Case 45 : Return B_NM45
                    Case 46 : Return B_NM46
                    Case 47 : Return B_NM47
                    Case 48 : Return B_NM48
                    Case 49 : Return B_NM49
                    Case 50 : Return B_NM50
                    Case 51 : Return B_NM51
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : B_NM0 = Value
                    Case 1 : B_NM1 = Value
                    Case 2 : B_NM2 = Value
                    Case 3 : B_NM3 = Value
                    Case 4 : B_NM4 = Value
                    Case 5 : B_NM5 = Value
                    Case 6 : B_NM6 = Value
                    Case 7 : B_NM7 = Value
                    Case 8 : B_NM8 = Value
                    Case 9 : B_NM9 = Value
                    Case 10 : B_NM10 = Value
                    Case 11 : B_NM11 = Value
                    Case 12 : B_NM12 = Value
                    Case 13 : B_NM13 = Value
                    Case 14 : B_NM14 = Value
                    Case 15 : B_NM15 = Value
                    Case 16 : B_NM16 = Value
                    Case 17 : B_NM17 = Value
                    Case 18 : B_NM18 = Value
                    Case 19 : B_NM19 = Value
                    Case 20 : B_NM20 = Value
                    Case 21 : B_NM21 = Value
                    Case 22 : B_NM22 = Value
                    Case 23 : B_NM23 = Value
                    Case 24 : B_NM24 = Value
                    Case 25 : B_NM25 = Value
                    Case 26 : B_NM26 = Value
                    Case 27 : B_NM27 = Value
                    Case 28 : B_NM28 = Value
                    Case 29 : B_NM29 = Value
                    Case 30 : B_NM30 = Value
                    Case 31 : B_NM31 = Value
                    Case 32 : B_NM32 = Value
                    Case 33 : B_NM33 = Value
                    Case 34 : B_NM34 = Value
                    Case 35 : B_NM35 = Value
                    Case 36 : B_NM36 = Value
                    Case 37 : B_NM37 = Value
                    Case 38 : B_NM38 = Value
                    Case 39 : B_NM39 = Value
                    Case 40 : B_NM40 = Value
                    Case 41 : B_NM41 = Value
                    Case 42 : B_NM42 = Value
                    Case 43 : B_NM43 = Value
                    Case 44 : B_NM44 = Value
                    Case 45 : B_NM45 = Value
                    Case 46 : B_NM46 = Value
                    Case 47 : B_NM47 = Value
                    Case 48 : B_NM48 = Value
                    Case 49 : B_NM49 = Value
                    Case 50 : B_NM50 = Value
                    Case 51 : B_NM51 = Value
                End Select
            End Set
        End Property
        Public Function mx_GetLength() As Integer
            Return mx_Size
        End Function
        ''' <summary>
        ''' Same pattern as the Single pairs, but over 8-byte Doubles at bytes 136 to 151.
        ''' </summary>
        Public Property mx(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return mx0
                    Case 1 : Return mx1
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Double)
                Select Case index
                    Case 0 : mx0 = Value
                    Case 1 : mx1 = Value
                End Select
            End Set
        End Property
        Public Function my_Renamed_GetLength() As Integer
            Return my_Renamed_Size
        End Function
        ''' <summary>
        ''' Doubles at bytes 152 to 167, with the same index rules as mx.
        ''' </summary>
        Public Property my_Renamed(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return my_Renamed0
                    Case 1 : Return my_Renamed1
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Double)
                Select Case index
                    Case 0 : my_Renamed0 = Value
                    Case 1 : my_Renamed1 = Value
                End Select
            End Set
        End Property
        Public Function GT_GetLength() As Integer
            Return GT_Size
        End Function
        ''' <summary>
        ''' Indexes 0 to 7 map onto GT0 to GT7; both reset methods zero all eight.
        ''' </summary>
        Public Property GT(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return GT0
                    Case 1 : Return GT1
                    Case 2 : Return GT2
                    Case 3 : Return GT3
                    Case 4 : Return GT4
                    Case 5 : Return GT5
                    Case 6 : Return GT6
                    Case 7 : Return GT7
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : GT0 = Value
                    Case 1 : GT1 = Value
                    Case 2 : GT2 = Value
                    Case 3 : GT3 = Value
                    Case 4 : GT4 = Value
                    Case 5 : GT5 = Value
                    Case 6 : GT6 = Value
                    Case 7 : GT7 = Value
                End Select
            End Set
        End Property
        Public Function VT_GetLength() As Integer
            Return VT_Size
        End Function
        ''' <summary>
        ''' Indexes 0 to 7 map onto VT0 to VT7, the last eight bytes before S_NM.
        ''' </summary>
        Public Property VT(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return VT0
                    Case 1 : Return VT1
                    Case 2 : Return VT2
                    Case 3 : Return VT3
                    Case 4 : Return VT4
                    Case 5 : Return VT5
                    Case 6 : Return VT6
                    Case 7 : Return VT7
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : VT0 = Value
                    Case 1 : VT1 = Value
                    Case 2 : VT2 = Value
                    Case 3 : VT3 = Value
                    Case 4 : VT4 = Value
                    Case 5 : VT5 = Value
                    Case 6 : VT6 = Value
                    Case 7 : VT7 = Value
                End Select
            End Set
        End Property
        Public Property S_NM_String() As String
            Get
                Dim buf(S_NM_GetLength() - 1) As Byte
                ' Unless byte 0 holds the &HFF marker, the text bytes are not read at all and the
                ' result is "", whatever S_NM1 to S_NM23 contain.
                If (S_NM(0) <> &HFF) Then Return ""
                ' Copies S_NM1 to S_NM23 into buf(0) to buf(22), so buf(23) stays 0 and GetStr
                ' always receives a 24-byte buffer whose last byte is zero.
                For i As Integer = 1 To S_NM_GetLength() - 1
                    buf(i - 1) = S_NM(i)
                Next
                Return StringUtility.GetStr(buf)
            End Get
            Set(ByVal Value As String)
                ' The buffer has 24 bytes, but only the first 23 fit behind the marker, so the
                ' last byte PutStr writes is discarded.
                Dim buf(S_NM_GetLength() - 1) As Byte
                StringUtility.PutStr(Value, buf)
                ' The marker is written even when Value is "", so after either reset method S_NM0
                ' holds &HFF and the getter goes on to decode the zeroed text bytes.
                S_NM(0) = &HFF
                ' Shifts each byte up by one: buf(0) lands in S_NM1 and buf(22) in S_NM23,
                ' mirroring the getter's copy.
                For i As Integer = 1 To S_NM_GetLength() - 1
                    S_NM(i) = buf(i - 1)
                Next
            End Set
        End Property
        Public Function S_NM_GetLength() As Integer
            Return S_NM_Size
        End Function
        ''' <summary>
        ''' Index 0 here is the marker byte S_NM0, not the first text byte; S_NM_String's text
        ''' starts at index 1.
        ''' </summary>
        Public Property S_NM(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return S_NM0
                    Case 1 : Return S_NM1
                    Case 2 : Return S_NM2
                    Case 3 : Return S_NM3
                    Case 4 : Return S_NM4
                    Case 5 : Return S_NM5
                    Case 6 : Return S_NM6
                    Case 7 : Return S_NM7
                    Case 8 : Return S_NM8
                    Case 9 : Return S_NM9
                    Case 10 : Return S_NM10
                    Case 11 : Return S_NM11
                    Case 12 : Return S_NM12
                    Case 13 : Return S_NM13
                    Case 14 : Return S_NM14
                    Case 15 : Return S_NM15
                    Case 16 : Return S_NM16
                    Case 17 : Return S_NM17
                    Case 18 : Return S_NM18
                    Case 19 : Return S_NM19
                    Case 20 : Return S_NM20
                    Case 21 : Return S_NM21
                    Case 22 : Return S_NM22
                    Case 23 : Return S_NM23
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal Value As Byte)
                Select Case index
                    Case 0 : S_NM0 = Value
                    Case 1 : S_NM1 = Value
                    Case 2 : S_NM2 = Value
                    Case 3 : S_NM3 = Value
                    Case 4 : S_NM4 = Value
                    Case 5 : S_NM5 = Value
                    Case 6 : S_NM6 = Value
                    Case 7 : S_NM7 = Value
                    Case 8 : S_NM8 = Value
                    Case 9 : S_NM9 = Value
                    Case 10 : S_NM10 = Value
                    Case 11 : S_NM11 = Value
                    Case 12 : S_NM12 = Value
                    Case 13 : S_NM13 = Value
                    Case 14 : S_NM14 = Value
                    Case 15 : S_NM15 = Value
                    Case 16 : S_NM16 = Value
                    Case 17 : S_NM17 = Value
                    Case 18 : S_NM18 = Value
                    Case 19 : S_NM19 = Value
                    Case 20 : S_NM20 = Value
                    Case 21 : S_NM21 = Value
                    Case 22 : S_NM22 = Value
                    Case 23 : S_NM23 = Value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Puts the record in its in-use BUILDING state: coordinate pairs become -1 and every other
        ''' numeric field becomes 0, while the string blocks are rewritten through their String
        ''' setters.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            flg = Common.FLG.USED : IID = Common.REC_ID.BUILDING : BTYP = 0 : HFLG = 0
            ' Each loop runs from 0 to GetLength minus 1, so with a size of 2 it sets both
            ' elements of the pair to -1.
            For i As Integer = 0 To SP_GetLength() - 1 : SP(i) = -1 : Next
            For i As Integer = 0 To EP_GetLength() - 1 : EP(i) = -1 : Next
            For i As Integer = 0 To x1_GetLength() - 1 : x1(i) = -1 : Next
            For i As Integer = 0 To y1_GetLength() - 1 : y1(i) = -1 : Next
            For i As Integer = 0 To x2_GetLength() - 1 : x2(i) = -1 : Next
            For i As Integer = 0 To y2_GetLength() - 1 : y2(i) = -1 : Next
            ' Assigning "" runs each String setter, which rewrites every byte of YMD1, YMD2 and
            ' B_NM from a fresh zeroed buffer through PutStr; B_NO is absent from this line and
            ' the rest of the method.
            YMD1_String = "" : YMD2_String = "" : h = 0 : BZ = 0 : JUMPER = JUMPER_STATUS.OFF : TNO = 0 : B_NM_String = ""
            For i As Integer = 0 To mx_GetLength() - 1 : mx(i) = 0 : Next
            For i As Integer = 0 To my_Renamed_GetLength() - 1 : my_Renamed(i) = 0 : Next
            For i As Integer = 0 To GT_GetLength() - 1 : GT(i) = 0 : Next
            For i As Integer = 0 To VT_GetLength() - 1 : VT(i) = 0 : Next
            ' S_NM_String is set last, and its setter also writes the &HFF marker into S_NM0.
            S_NM_String = ""
        End Sub
        ''' <summary>
        ''' Differs from Initialize in flg (0 instead of USED), IID (CONTROL_DATA), the coordinate
        ''' pairs (0 instead of -1) and JUMPER (plain 0); the remaining fields reset the same way.
        ''' </summary>
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            flg = 0 : IID = Common.REC_ID.CONTROL_DATA : BTYP = 0 : HFLG = 0
            For i As Integer = 0 To SP_GetLength() - 1 : SP(i) = 0 : Next
            For i As Integer = 0 To EP_GetLength() - 1 : EP(i) = 0 : Next
            For i As Integer = 0 To x1_GetLength() - 1 : x1(i) = 0 : Next
            For i As Integer = 0 To y1_GetLength() - 1 : y1(i) = 0 : Next
            For i As Integer = 0 To x2_GetLength() - 1 : x2(i) = 0 : Next
            For i As Integer = 0 To y2_GetLength() - 1 : y2(i) = 0 : Next
            ' JUMPER gets a literal 0 here instead of JUMPER_STATUS.OFF; B_NO again is left as it
            ' was.
            YMD1_String = "" : YMD2_String = "" : h = 0 : BZ = 0 : JUMPER = 0 : TNO = 0 : B_NM_String = ""
            For i As Integer = 0 To mx_GetLength() - 1 : mx(i) = 0 : Next
            For i As Integer = 0 To my_Renamed_GetLength() - 1 : my_Renamed(i) = 0 : Next
            For i As Integer = 0 To GT_GetLength() - 1 : GT(i) = 0 : Next
            For i As Integer = 0 To VT_GetLength() - 1 : VT(i) = 0 : Next
            ' As in Initialize, this also sets S_NM0 to &HFF through the setter.
            S_NM_String = ""
        End Sub
        ''' <summary>
        ''' BFIndex is a structure whose fields are all value types, so returning Me boxes a copy,
        ''' and changes to the clone do not reach the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me
        End Function
        ''' <summary>
        ''' Returns 0 for any argument, including Nothing, so every pair of records compares as
        ''' equal.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return 0
        End Function
        ''' <summary>
        ''' The body is empty, so any arguments passed in leave every field unchanged.
        ''' </summary>
        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements Common.IPrimitiveData.SetParam
        End Sub
    End Structure


    ''' <summary>
    ''' These sizes bound the BFIndex index properties and loops and also feed the VBFixedArray
    ''' bounds in BFIndexO and BF_IX1, so changing one means changing the named fields, the Case
    ''' branches and the explicit offsets to match.
    ''' </summary>
    Private Const SP_Size As Integer = 2
    Private Const EP_Size As Integer = 2
    Private Const x1_Size As Integer = 2
    Private Const y1_Size As Integer = 2
    Private Const x2_Size As Integer = 2
    Private Const y2_Size As Integer = 2
    Private Const YMD1_Size As Integer = 10
    Private Const YMD2_Size As Integer = 10
    ''' <summary>
    ''' Public, unlike the other sizes; BFIndexO's B_NM uses the literal 19, which gives 20 bytes
    ''' and does not follow this constant.
    ''' </summary>
    Public Const B_NM_Size As Integer = 52
    ''' <summary>
    ''' Also sizes BFIndexO.CNT, so a change resizes those Shorts as well as the mx Doubles.
    ''' </summary>
    Private Const mx_Size As Integer = 2
    Private Const my_Renamed_Size As Integer = 2
    ''' <summary>
    ''' GT_Size and VT_Size also size the GT and VT arrays in BF_IX1.
    ''' </summary>
    Private Const GT_Size As Integer = 8
    Private Const VT_Size As Integer = 8
    Private Const S_NM_Size As Integer = 24

    ''' <summary>
    ''' A sequential structure whose leading fields follow the order and widths of BFIndex bytes 0
    ''' to 83, with DMY1 where BFIndex has JUMPER; after B_NO it holds a 20-byte B_NM and two Shorts
    ''' in CNT instead of the larger BFIndex fields.
    ''' </summary>
    Structure BFIndexO
        Implements IFixedArrayInterface
        Public flg As Byte
        Public IID As Byte
        Public BTYP As Byte
        Public HFLG As Byte
        ''' <summary>
        ''' VBFixedArray(SP_Size - 1) gives an upper bound of 1, so two elements, but only declares
        ''' the length; the array stays Nothing until Initialize runs ReDim.
        ''' </summary>
        <VBFixedArray(SP_Size - 1)> Public SP() As Single
        <VBFixedArray(EP_Size - 1)> Public EP() As Single
        <VBFixedArray(x1_Size - 1)> Public x1() As Single
        <VBFixedArray(y1_Size - 1)> Public y1() As Single
        <VBFixedArray(x2_Size - 1)> Public x2() As Single
        <VBFixedArray(y2_Size - 1)> Public y2() As Single
        <VBFixedArray(YMD1_Size - 1)> Public YMD1() As Byte
        <VBFixedArray(YMD2_Size - 1)> Public YMD2() As Byte
        Public h As Single
        Public BZ As Byte
        ''' <summary>
        ''' Filler byte in the position BFIndex uses for JUMPER; nothing in this structure assigns
        ''' it.
        ''' </summary>
        Public DMY1 As Byte
        Public TNO As Short
        Public B_NO As Single
        ''' <summary>
        ''' Upper bound 19 means 20 bytes, against 52 for B_NM in BFIndex.
        ''' </summary>
        <VBFixedArray(19)> Public B_NM() As Byte
        ''' <summary>
        ''' Two Shorts, sized by mx_Size because the declaration takes its bound from that constant.
        ''' </summary>
        <VBFixedArray(mx_Size - 1)> Public CNT() As Short
        ''' <summary>
        ''' Each ReDim repeats the bound in the matching VBFixedArray attribute, so the arrays get
        ''' the declared lengths; the scalar fields are left unassigned.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim SP(SP_Size - 1)
            ReDim EP(EP_Size - 1)
            ReDim x1(x1_Size - 1)
            ReDim y1(y1_Size - 1)
            ReDim x2(x2_Size - 1)
            ReDim y2(y2_Size - 1)
            ReDim YMD1(YMD1_Size - 1)
            ReDim YMD2(YMD2_Size - 1)
            ' The literal 19 must stay equal to the bound in the B_NM attribute, since no constant
            ' ties the two together.
            ReDim B_NM(19)
            ReDim CNT(mx_Size - 1)
        End Sub
    End Structure
    ''' <summary>
    ''' Puts a BFIndexO first, then 4 filler bytes and the eight-byte GT and VT arrays, all sized by
    ''' the same constants BFIndex uses.
    ''' </summary>
    Structure BF_IX1
        Implements IFixedArrayInterface
        Public IX11 As BFIndexO
        ''' <summary>
        ''' Upper bound 3 gives four filler bytes; nothing in this structure reads them.
        ''' </summary>
        <VBFixedArray(3)> Public DMY2() As Byte
        <VBFixedArray(GT_Size - 1)> Public GT() As Byte
        <VBFixedArray(VT_Size - 1)> Public VT() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' IX11 is a field, so calling Initialize on it changes this record's copy in place and
            ' ReDims the nested arrays that would otherwise stay Nothing.
            IX11.Initialize()
            ReDim DMY2(3)
            ReDim GT(GT_Size - 1)
            ' VT gets eight elements from VT_Size, the same count as the VT0 to VT7 fields in
            ' BFIndex.
            ReDim VT(VT_Size - 1)
        End Sub
    End Structure

End Module
