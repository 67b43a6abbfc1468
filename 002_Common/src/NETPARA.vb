' Defines a fixed 128-byte record whose fields sit at explicit byte offsets, with its fixed-length
' text runs (GRP, SIG, ref, TAN, SATR, DUMY) stored as separate single-byte fields. Index
' properties map a position to one of those fields, and string properties copy a whole run through
' a byte buffer to and from StringUtility. Two initializers put the record into either a default
' state or a control-record state. STYP sorts a record into signal, voltage or ground, and
' CompareTo orders records first by that group and then by the SIG, ref and TAN text. A second
' structure lists the same fields in plain declaration order, with no offsets or methods.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Holds the run-length constants shared by the accessors below, together with the two record
''' structures.
''' </summary>
Public Module NETPARA_MODULE
    ''' <summary>
    ''' Each constant is the byte count of one text run and is what the matching *_GetLength
    ''' returns. It must equal the number of numbered fields and Select cases for that run: GRP0 to
    ''' GRP11 is twelve. If a constant grew without new cases, the string loops would read 0 past
    ''' the last case and their writes there would be dropped.
    ''' </summary>
    Private Const GRP_Size As Integer = 12
    Private Const SIG_Size As Integer = 32
    Private Const ref_Size As Integer = 16
    Private Const TAN_Size As Integer = 8
    Private Const SATR_Size As Integer = 8
    ''' <summary>
    ''' Counts DUMY0 to DUMY9. These ten bytes are not adjacent in the layout: DUMY0 is at 115 and
    ''' the rest are at 119 to 127.
    ''' </summary>
    Private Const DUMY_Size As Integer = 10

    ''' <summary>
    ''' Size fixes the unmanaged size at 128 bytes, and every offset below lies in 0 to 127, with
    ''' DUMY9 filling the last byte. The offsets are the contract for any byte image of this record,
    ''' so moving or resizing a field shifts every byte built from it.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=128)>
    Public Structure NETPARA
        Implements IPrimitiveData

        ''' <summary>
        ''' These four header bytes take offsets 0 to 3. Initialize sets flg to 1 and IID to 6,
        ''' while InitializeControlData sets both to 0.
        ''' </summary>
        <FieldOffset(0)> Public flg As Byte
        <FieldOffset(1)> Public IID As Byte
        ''' <summary>
        ''' STYP is the only input to IsSignal, IsVoltage and IsGround, and through them it sets the
        ''' first ordering key in CompareTo.
        ''' </summary>
        <FieldOffset(2)> Public STYP As Byte
        <FieldOffset(3)> Public SFLG As Byte
        ''' <summary>
        ''' GRP0 to GRP11 fill offsets 4 to 15 as one text run, reached by position through GRP and
        ''' as text through GRP_String.
        ''' </summary>
        <FieldOffset(4)> Public GRP0 As Byte
        <FieldOffset(5)> Public GRP1 As Byte
        <FieldOffset(6)> Public GRP2 As Byte
        <FieldOffset(7)> Public GRP3 As Byte
        <FieldOffset(8)> Public GRP4 As Byte
        <FieldOffset(9)> Public GRP5 As Byte
        <FieldOffset(10)> Public GRP6 As Byte
        <FieldOffset(11)> Public GRP7 As Byte
        <FieldOffset(12)> Public GRP8 As Byte
        <FieldOffset(13)> Public GRP9 As Byte
        <FieldOffset(14)> Public GRP10 As Byte
        <FieldOffset(15)> Public GRP11 As Byte
        ''' <summary>
        ''' SIG0 to SIG31 fill offsets 16 to 47. This run is the first text key in CompareTo.
        ''' </summary>
        <FieldOffset(16)> Public SIG0 As Byte
        <FieldOffset(17)> Public SIG1 As Byte
        <FieldOffset(18)> Public SIG2 As Byte
        <FieldOffset(19)> Public SIG3 As Byte
        <FieldOffset(20)> Public SIG4 As Byte
        <FieldOffset(21)> Public SIG5 As Byte
        <FieldOffset(22)> Public SIG6 As Byte
        <FieldOffset(23)> Public SIG7 As Byte
        <FieldOffset(24)> Public SIG8 As Byte
        <FieldOffset(25)> Public SIG9 As Byte
        <FieldOffset(26)> Public SIG10 As Byte
        <FieldOffset(27)> Public SIG11 As Byte
        <FieldOffset(28)> Public SIG12 As Byte
        <FieldOffset(29)> Public SIG13 As Byte
        <FieldOffset(30)> Public SIG14 As Byte
        <FieldOffset(31)> Public SIG15 As Byte
        <FieldOffset(32)> Public SIG16 As Byte
        <FieldOffset(33)> Public SIG17 As Byte
        <FieldOffset(34)> Public SIG18 As Byte
        <FieldOffset(35)> Public SIG19 As Byte
        <FieldOffset(36)> Public SIG20 As Byte
        <FieldOffset(37)> Public SIG21 As Byte
        <FieldOffset(38)> Public SIG22 As Byte
        <FieldOffset(39)> Public SIG23 As Byte
        <FieldOffset(40)> Public SIG24 As Byte
        <FieldOffset(41)> Public SIG25 As Byte
        <FieldOffset(42)> Public SIG26 As Byte
        <FieldOffset(43)> Public SIG27 As Byte
        <FieldOffset(44)> Public SIG28 As Byte
        <FieldOffset(45)> Public SIG29 As Byte
        <FieldOffset(46)> Public SIG30 As Byte
        <FieldOffset(47)> Public SIG31 As Byte
        ''' <summary>
        ''' ref0 to ref15 fill offsets 48 to 63. This run is the second text key in CompareTo.
        ''' </summary>
        <FieldOffset(48)> Public ref0 As Byte
        <FieldOffset(49)> Public ref1 As Byte
        <FieldOffset(50)> Public ref2 As Byte
        <FieldOffset(51)> Public ref3 As Byte
        <FieldOffset(52)> Public ref4 As Byte
        <FieldOffset(53)> Public ref5 As Byte
        <FieldOffset(54)> Public ref6 As Byte
        <FieldOffset(55)> Public ref7 As Byte
        <FieldOffset(56)> Public ref8 As Byte
        <FieldOffset(57)> Public ref9 As Byte
        <FieldOffset(58)> Public ref10 As Byte
        <FieldOffset(59)> Public ref11 As Byte
        <FieldOffset(60)> Public ref12 As Byte
        <FieldOffset(61)> Public ref13 As Byte
        <FieldOffset(62)> Public ref14 As Byte
        <FieldOffset(63)> Public ref15 As Byte
        ''' <summary>
        ''' After 64 bytes of byte fields, X starts on an 8-byte boundary, so both Doubles are
        ''' aligned and take offsets 64 to 79.
        ''' </summary>
        <FieldOffset(64)> Public X As Double
        <FieldOffset(72)> Public Y As Double
        <FieldOffset(80)> Public TSYU As Byte
        <FieldOffset(81)> Public MAXV As Byte
        ''' <summary>
        ''' PR_TN is a Short at offsets 82 and 83. Initialize sets it to -1 and
        ''' InitializeControlData sets it to 0.
        ''' </summary>
        <FieldOffset(82)> Public PR_TN As Short
        ''' <summary>
        ''' TAN0 to TAN7 fill offsets 84 to 91. This run is the third text key in CompareTo.
        ''' </summary>
        <FieldOffset(84)> Public TAN0 As Byte
        <FieldOffset(85)> Public TAN1 As Byte
        <FieldOffset(86)> Public TAN2 As Byte
        <FieldOffset(87)> Public TAN3 As Byte
        <FieldOffset(88)> Public TAN4 As Byte
        <FieldOffset(89)> Public TAN5 As Byte
        <FieldOffset(90)> Public TAN6 As Byte
        <FieldOffset(91)> Public TAN7 As Byte
        ''' <summary>
        ''' MINL and MAXL are Singles at offsets 92 and 96. Both are -1 after Initialize and 0 after
        ''' InitializeControlData.
        ''' </summary>
        <FieldOffset(92)> Public MINL As Single
        <FieldOffset(96)> Public MAXL As Single
        <FieldOffset(100)> Public W_DC As Short
        <FieldOffset(102)> Public seq As Short
        ''' <summary>
        ''' SATR0 to SATR7 fill offsets 104 to 111 as one text run.
        ''' </summary>
        <FieldOffset(104)> Public SATR0 As Byte
        <FieldOffset(105)> Public SATR1 As Byte
        <FieldOffset(106)> Public SATR2 As Byte
        <FieldOffset(107)> Public SATR3 As Byte
        <FieldOffset(108)> Public SATR4 As Byte
        <FieldOffset(109)> Public SATR5 As Byte
        <FieldOffset(110)> Public SATR6 As Byte
        <FieldOffset(111)> Public SATR7 As Byte
        <FieldOffset(112)> Public clr As Byte
        <FieldOffset(113)> Public PSWAPG As Byte
        <FieldOffset(114)> Public SGRP2 As Byte
        ''' <summary>
        ''' DUMY0 sits between SGRP2 and UseVia, apart from DUMY1 to DUMY9. DUMY(0 to 9) and
        ''' DUMY_GetString index across this gap.
        ''' </summary>
        <FieldOffset(115)> Public DUMY0 As Byte
        ''' <summary>
        ''' UseVia is a Short at offsets 116 and 117. Both initializers set it to 0.
        ''' </summary>
        <FieldOffset(116)> Public UseVia As Short
        ''' <summary>
        ''' Neither initializer writes RepOut, so it keeps whatever value the instance already held.
        ''' </summary>
        <FieldOffset(118)> Public RepOut As Byte
        <FieldOffset(119)> Public DUMY1 As Byte
        <FieldOffset(120)> Public DUMY2 As Byte
        <FieldOffset(121)> Public DUMY3 As Byte
        <FieldOffset(122)> Public DUMY4 As Byte
        <FieldOffset(123)> Public DUMY5 As Byte
        <FieldOffset(124)> Public DUMY6 As Byte
        <FieldOffset(125)> Public DUMY7 As Byte
        <FieldOffset(126)> Public DUMY8 As Byte
        <FieldOffset(127)> Public DUMY9 As Byte

        ''' <summary>
        ''' Exposes the twelve GRP bytes as text by staging them in a temporary array, because the
        ''' fields cannot be passed to StringUtility as an array directly.
        ''' </summary>
        Public Property GRP_String() As String
            Get
                ' The getter copies all twelve bytes, including any that follow the text, and
                ' StringUtility.GetStr decides where the text ends.
                Dim a(GRP_GetLength() - 1) As Byte
                For b As Integer = 0 To GRP_GetLength() - 1
                    a(b) = GRP(b)
                Next
                Return StringUtility.GetStr(a)
            End Get
            Set(ByVal value As String)
                ' The text goes into a new zero-filled buffer, and then every byte of that buffer
                ' is copied back. Every GRP byte is overwritten, so bytes that PutStr leaves
                ' unwritten become 0, which clears leftovers from a longer earlier value.
                Dim a(GRP_GetLength() - 1) As Byte
                StringUtility.PutStr(value, a)
                For b As Integer = 0 To GRP_GetLength() - 1
                    GRP(b) = a(b)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Returns GRP_Size. The GRP_String loops use it, so it bounds both reading and writing of
        ''' the run.
        ''' </summary>
        Public Function GRP_GetLength() As Integer
            Return GRP_Size
        End Function

        ''' <summary>
        ''' Default lets a caller write p(3) for p.GRP(3). Reading an index outside 0 to 11 returns
        ''' 0, and writing one is silently ignored: after p(12) = 65, p(12) still reads 0 and no
        ''' field has changed.
        ''' </summary>
        Default Public Property GRP(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return GRP0
                    Case 1
                        Return GRP1
                    Case 2
                        Return GRP2
                    Case 3
                        Return GRP3
                    Case 4
                        Return GRP4
                    Case 5
                        Return GRP5
                    Case 6
                        Return GRP6
                    Case 7
                        Return GRP7
                    Case 8
                        Return GRP8
                    Case 9
                        Return GRP9
                    Case 10
                        Return GRP10
                    Case 11
                        Return GRP11
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        GRP0 = value
                    Case 1
                        GRP1 = value
                    Case 2
                        GRP2 = value
                    Case 3
                        GRP3 = value
                    Case 4
                        GRP4 = value
                    Case 5
                        GRP5 = value
                    Case 6
                        GRP6 = value
                    Case 7
                        GRP7 = value
                    Case 8
                        GRP8 = value
                    Case 9
                        GRP9 = value
                    Case 10
                        GRP10 = value
                    Case 11
                        GRP11 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Uses the same staged copy as GRP_String over 32 bytes. This setter makes no length
        ''' check, so what happens to text longer than the run is left to PutStr.
        ''' </summary>
        Public Property SIG_String() As String
            Get
                Dim a(SIG_GetLength() - 1) As Byte
                For b As Integer = 0 To SIG_GetLength() - 1
                    a(b) = SIG(b)
                Next
                Return StringUtility.GetStr(a)
            End Get
            Set(ByVal value As String)
                Dim a(SIG_GetLength() - 1) As Byte
                StringUtility.PutStr(value, a)
                For b As Integer = 0 To SIG_GetLength() - 1
                    SIG(b) = a(b)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Returns SIG_Size, which bounds the SIG_String loops. CompareTo passes this value minus
        ''' one (31) as the SIG limit.
        ''' </summary>
        Public Function SIG_GetLength() As Integer
            Return SIG_Size
        End Function

        ''' <summary>
        ''' Maps index 0 to 31 onto SIG0 to SIG31. Only one default property is allowed per type, so
        ''' this indexer must be called by name. Indexes outside the range read 0 and ignore writes.
        ''' </summary>
        Public Property SIG(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return SIG0
                    Case 1
                        Return SIG1
                    Case 2
                        Return SIG2
                    Case 3
                        Return SIG3
                    Case 4
                        Return SIG4
                    Case 5
                        Return SIG5
                    Case 6
                        Return SIG6
                    Case 7
                        Return SIG7
                    Case 8
                        Return SIG8
                    Case 9
                        Return SIG9
                    Case 10
                        Return SIG10
                    Case 11
                        Return SIG11
                    Case 12
                        Return SIG12
                    Case 13
                        Return SIG13
                    Case 14
                        Return SIG14
                    Case 15
                        Return SIG15
                    Case 16
                        Return SIG16
                    Case 17
                        Return SIG17
                    Case 18
                        Return SIG18
                    Case 19
                        Return SIG19
                    Case 20
                        Return SIG20
                    Case 21
                        Return SIG21
                    Case 22
                        Return SIG22
                    Case 23
                        Return SIG23
                    Case 24
                        Return SIG24
                    Case 25
                        Return SIG25
                    Case 26
                        Return SIG26
                    Case 27
                        Return SIG27
                    Case 28
                        Return SIG28
                    Case 29
                        Return SIG29
                    Case 30
                        Return SIG30
                    Case 31
                        Return SIG31
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        SIG0 = value
                    Case 1
                        SIG1 = value
                    Case 2
                        SIG2 = value
                    Case 3
                        SIG3 = value
                    Case 4
                        SIG4 = value
                    Case 5
                        SIG5 = value
                    Case 6
                        SIG6 = value
                    Case 7
                        SIG7 = value
                    Case 8
                        SIG8 = value
                    Case 9
                        SIG9 = value
                    Case 10
                        SIG10 = value
                    Case 11
                        SIG11 = value
                    Case 12
                        SIG12 = value
                    Case 13
                        SIG13 = value
                    Case 14
                        SIG14 = value
                    Case 15
                        SIG15 = value
                    Case 16
                        SIG16 = value
                    Case 17
                        SIG17 = value
                    Case 18
                        SIG18 = value
                    Case 19
                        SIG19 = value
                    Case 20
                        SIG20 = value
                    Case 21
                        SIG21 = value
                    Case 22
                        SIG22 = value
                    Case 23
                        SIG23 = value
                    Case 24
                        SIG24 = value
                    Case 25
                        SIG25 = value
                    Case 26
                        SIG26 = value
                    Case 27
                        SIG27 = value
                    Case 28
                        SIG28 = value
                    Case 29
                        SIG29 = value
                    Case 30
                        SIG30 = value
                    Case 31
                        SIG31 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Uses the same staged copy over the 16 ref bytes, but it is the only setter here that
        ''' trims its input before PutStr.
        ''' </summary>
        Public Property ref_String() As String
            Get
                Dim a(ref_GetLength() - 1) As Byte
                For b As Integer = 0 To ref_GetLength() - 1
                    a(b) = ref(b)
                Next
                Return StringUtility.GetStr(a)
            End Get
            Set(ByVal value As String)
                Dim a(ref_GetLength() - 1) As Byte
                ' A value longer than 16 characters is cut to its first 15: a 20-character value
                ' becomes 15. A 16-character value passes whole, and a shorter one is unchanged. A
                ' Nothing value fails at the Length check, unlike the other setters, which hand it
                ' straight to PutStr.
                If value.Length > ref_GetLength() Then
                    value = value.Substring(0, ref_GetLength() - 1)
                End If
                StringUtility.PutStr(value, a)
                For b As Integer = 0 To ref_GetLength() - 1
                    ref(b) = a(b)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Returns ref_Size. CompareTo passes this value minus one (15) as the ref limit.
        ''' </summary>
        Public Function ref_GetLength() As Integer
            Return ref_Size
        End Function

        ''' <summary>
        ''' Maps index 0 to 15 onto ref0 to ref15. Out-of-range reads give 0 and out-of-range writes
        ''' are dropped.
        ''' </summary>
        Public Property ref(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return ref0
                    Case 1
                        Return ref1
                    Case 2
                        Return ref2
                    Case 3
                        Return ref3
                    Case 4
                        Return ref4
                    Case 5
                        Return ref5
                    Case 6
                        Return ref6
                    Case 7
                        Return ref7
                    Case 8
                        Return ref8
                    Case 9
                        Return ref9
                    Case 10
                        Return ref10
                    Case 11
                        Return ref11
                    Case 12
                        Return ref12
                    Case 13
                        Return ref13
                    Case 14
                        Return ref14
                    Case 15
                        Return ref15
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        ref0 = value
                    Case 1
                        ref1 = value
                    Case 2
                        ref2 = value
                    Case 3
                        ref3 = value
                    Case 4
                        ref4 = value
                    Case 5
                        ref5 = value
                    Case 6
                        ref6 = value
                    Case 7
                        ref7 = value
                    Case 8
                        ref8 = value
                    Case 9
                        ref9 = value
                    Case 10
                        ref10 = value
                    Case 11
                        ref11 = value
                    Case 12
                        ref12 = value
                    Case 13
                        ref13 = value
                    Case 14
                        ref14 = value
                    Case 15
                        ref15 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Uses the same staged copy over the eight TAN bytes, with no trimming before PutStr.
        ''' </summary>
        Public Property TAN_String() As String
            Get
                Dim a(TAN_GetLength() - 1) As Byte
                For b As Integer = 0 To TAN_GetLength() - 1
                    a(b) = TAN(b)
                Next
                Return StringUtility.GetStr(a)
            End Get
            Set(ByVal value As String)
                Dim a(TAN_GetLength() - 1) As Byte
                StringUtility.PutStr(value, a)
                For b As Integer = 0 To TAN_GetLength() - 1
                    TAN(b) = a(b)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Returns TAN_Size. CompareTo passes this value minus one (7) as the TAN limit.
        ''' </summary>
        Public Function TAN_GetLength() As Integer
            Return TAN_Size
        End Function

        ''' <summary>
        ''' Maps index 0 to 7 onto TAN0 to TAN7. Out-of-range reads give 0 and out-of-range writes
        ''' are dropped.
        ''' </summary>
        Public Property TAN(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return TAN0
                    Case 1
                        Return TAN1
                    Case 2
                        Return TAN2
                    Case 3
                        Return TAN3
                    Case 4
                        Return TAN4
                    Case 5
                        Return TAN5
                    Case 6
                        Return TAN6
                    Case 7
                        Return TAN7
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        TAN0 = value
                    Case 1
                        TAN1 = value
                    Case 2
                        TAN2 = value
                    Case 3
                        TAN3 = value
                    Case 4
                        TAN4 = value
                    Case 5
                        TAN5 = value
                    Case 6
                        TAN6 = value
                    Case 7
                        TAN7 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Uses the same staged copy over the eight SATR bytes. SATR plays no part in ordering
        ''' records.
        ''' </summary>
        Public Property SATR_String() As String
            Get
                Dim a(SATR_GetLength() - 1) As Byte
                For b As Integer = 0 To SATR_GetLength() - 1
                    a(b) = SATR(b)
                Next
                Return StringUtility.GetStr(a)
            End Get
            Set(ByVal value As String)
                Dim a(SATR_GetLength() - 1) As Byte
                StringUtility.PutStr(value, a)
                For b As Integer = 0 To SATR_GetLength() - 1
                    SATR(b) = a(b)
                Next
            End Set
        End Property

        Public Function SATR_GetLength() As Integer
            Return SATR_Size
        End Function

        ''' <summary>
        ''' Maps index 0 to 7 onto SATR0 to SATR7. Out-of-range reads give 0 and out-of-range writes
        ''' are dropped.
        ''' </summary>
        Public Property SATR(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return SATR0
                    Case 1
                        Return SATR1
                    Case 2
                        Return SATR2
                    Case 3
                        Return SATR3
                    Case 4
                        Return SATR4
                    Case 5
                        Return SATR5
                    Case 6
                        Return SATR6
                    Case 7
                        Return SATR7
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        SATR0 = value
                    Case 1
                        SATR1 = value
                    Case 2
                        SATR2 = value
                    Case 3
                        SATR3 = value
                    Case 4
                        SATR4 = value
                    Case 5
                        SATR5 = value
                    Case 6
                        SATR6 = value
                    Case 7
                        SATR7 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Offers reading only. It gathers DUMY0 from offset 115 and DUMY1 to DUMY9 from 119 to 127
        ''' into one ten-byte buffer, skipping over the UseVia and RepOut bytes that lie between
        ''' them.
        ''' </summary>
        Public Function DUMY_GetString() As String
            Dim a(DUMY_GetLength() - 1) As Byte
            For b As Integer = 0 To DUMY_GetLength() - 1
                a(b) = DUMY(b)
            Next
            Return StringUtility.GetStr(a)
        End Function

        Public Function DUMY_GetLength() As Integer
            Return DUMY_Size
        End Function

        ''' <summary>
        ''' Maps index 0 to 9 onto the split DUMY bytes. This is the only way to write them, because
        ''' neither initializer touches them.
        ''' </summary>
        Public Property DUMY(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return DUMY0
                    Case 1
                        Return DUMY1
                    Case 2
                        Return DUMY2
                    Case 3
                        Return DUMY3
                    Case 4
                        Return DUMY4
                    Case 5
                        Return DUMY5
                    Case 6
                        Return DUMY6
                    Case 7
                        Return DUMY7
                    Case 8
                        Return DUMY8
                    Case 9
                        Return DUMY9
                    Case Else
                        Return 0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        DUMY0 = value
                    Case 1
                        DUMY1 = value
                    Case 2
                        DUMY2 = value
                    Case 3
                        DUMY3 = value
                    Case 4
                        DUMY4 = value
                    Case 5
                        DUMY5 = value
                    Case 6
                        DUMY6 = value
                    Case 7
                        DUMY7 = value
                    Case 8
                        DUMY8 = value
                    Case 9
                        DUMY9 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Builds a default record. STYP 0 makes IsSignal true, MAXV and clr are 255, and PR_TN,
        ''' MINL and MAXL are -1. Each text run is cleared through its string setter. RepOut and the
        ''' DUMY bytes are left as they were, so a reused instance keeps those values.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            flg = 1
            IID = 6
            STYP = 0
            SFLG = 0
            ' Clearing works because each string setter rewrites its whole run from a zero-filled
            ' buffer, rather than only as many bytes as the text has.
            GRP_String = ""
            SIG_String = ""
            ref_String = ""
            X = 0
            Y = 0
            TSYU = 0
            MAXV = 255
            PR_TN = -1
            TAN_String = ""
            MINL = -1
            MAXL = -1
            W_DC = 0
            seq = 0
            SATR_String = ""
            clr = 255
            PSWAPG = 0
            SGRP2 = 0
            UseVia = 0
        End Sub

        ''' <summary>
        ''' Builds a control record: every listed field is 0 except STYP, which is 7. None of
        ''' IsSignal, IsVoltage or IsGround accepts 7, so in CompareTo such a record falls into the
        ''' middle group with ground records.
        ''' </summary>
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            flg = 0
            IID = 0
            STYP = 7
            SFLG = 0
            GRP_String = ""
            SIG_String = ""
            ref_String = ""
            X = 0
            Y = 0
            TSYU = 0
            MAXV = 0
            PR_TN = 0
            TAN_String = ""
            MINL = 0
            MAXL = 0
            W_DC = 0
            seq = 0
            SATR_String = ""
            clr = 0
            PSWAPG = 0
            SGRP2 = 0
            UseVia = 0
        End Sub

        ''' <summary>
        ''' Returning Me from a structure boxes a copy of it. Every field is a value type, so later
        ''' changes to the original or the clone do not reach the other.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function

        ''' <summary>
        ''' True only for STYP 0. For example, the STYP 7 set by InitializeControlData gives False.
        ''' </summary>
        Public Function IsSignal() As Boolean
            If STYP = 0 Then
                Return True
            End If
            Return False
        End Function

        Public Function IsVoltage() As Boolean
            ' Comparisons bind before And, and And before Or, so this reads as STYP = 1 Or (9 <
            ' STYP And STYP < 40). It accepts 1 and 10 to 39: 10 gives True, while 9 and 40 give
            ' False.
            If STYP = 1 Or 9 < STYP And STYP < 40 Then
                Return True
            End If
            Return False
        End Function

        Public Function IsGround() As Boolean
            ' Accepts 2 and 40 to 69, so 40 counts as ground and 70 counts as nothing. This range
            ' does not overlap the voltage range, and neither range includes 0.
            If STYP = 2 Or 39 < STYP And STYP < 70 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Option Strict Off lets obj's members be reached by late binding. obj must therefore
        ''' expose STYP, IsSignal, IsVoltage and the three string properties, or the call fails at
        ''' run time.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' When the STYP codes differ, the group decides the order: voltage first, then ground
            ' and any other code, then signal last. Equal STYP codes skip straight to the text
            ' keys.
            If STYP <> obj.STYP Then
                ' Only STYP 0 is a signal, so a record with a different STYP is never a signal
                ' here. This record therefore sorts after it.
                If IsSignal() Then
                    Return 1
                End If
                ' Two voltage records with different codes, such as 1 and 12, return nothing here
                ' and fall through to the text keys. All voltage codes thus sort as one group.
                If IsVoltage() Then
                    If Not obj.IsVoltage Then
                        Return -1
                    End If
                Else
                    ' This record is ground or another code. Against STYP 12 it returns 1, and
                    ' against another non-voltage, non-signal code such as 40 it falls through to
                    ' the text keys.
                    If obj.IsSignal Then
                        Return -1
                    End If
                    If obj.IsVoltage Then
                        Return 1
                    End If
                End If
            End If
            ' Within a group the order is SIG, then ref, then TAN. Each call passes its run length
            ' minus one (31, 15, 7), and the first nonzero result decides.
            Dim a As Integer = StringUtility.CompareName(SIG_String, obj.SIG_String, SIG_GetLength() - 1)
            If a <> 0 Then
                Return a
            End If
            a = StringUtility.CompareName(ref_String, obj.ref_String, ref_GetLength() - 1)
            If a <> 0 Then
                Return a
            End If
            a = StringUtility.CompareName(TAN_String, obj.TAN_String, TAN_GetLength() - 1)
            If a <> 0 Then
                Return a
            End If
            ' Zero means all three text keys compared equal. X, Y and every other field play no
            ' part, so records at different positions can compare as equal.
            Return 0
        End Function

        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
        End Sub
    End Structure

    ''' <summary>
    ''' Lists the same kinds of fields in declaration order, with no StructLayout, offsets or size.
    ''' RepOut is absent, UseVia follows SGRP2 directly, and eleven DUMY bytes end the list. It has
    ''' none of the accessors or interfaces of NETPARA.
    ''' </summary>
    Public Structure Declare_NETPARA ''NETPARA
        Dim flg As Byte
        Dim IID As Byte
        Dim STYP As Byte
        Dim SFLG As Byte
        Dim GRP0 As Byte
        Dim GRP1 As Byte
        Dim GRP2 As Byte
        Dim GRP3 As Byte
        Dim GRP4 As Byte
        Dim GRP5 As Byte
        Dim GRP6 As Byte
        Dim GRP7 As Byte
        Dim GRP8 As Byte
        Dim GRP9 As Byte
        Dim GRP10 As Byte
        Dim GRP11 As Byte
        Dim SIG0 As Byte
        Dim SIG1 As Byte
        Dim SIG2 As Byte
        Dim SIG3 As Byte
        Dim SIG4 As Byte
        Dim SIG5 As Byte
        Dim SIG6 As Byte
        Dim SIG7 As Byte
        Dim SIG8 As Byte
        Dim SIG9 As Byte
        Dim SIG10 As Byte
        Dim SIG11 As Byte
        Dim SIG12 As Byte
        Dim SIG13 As Byte
        Dim SIG14 As Byte
        Dim SIG15 As Byte
        Dim SIG16 As Byte
        Dim SIG17 As Byte
        Dim SIG18 As Byte
        Dim SIG19 As Byte
        Dim SIG20 As Byte
        Dim SIG21 As Byte
        Dim SIG22 As Byte
        Dim SIG23 As Byte
        Dim SIG24 As Byte
        Dim SIG25 As Byte
        Dim SIG26 As Byte
        Dim SIG27 As Byte
        Dim SIG28 As Byte
        Dim SIG29 As Byte
        Dim SIG30 As Byte
        Dim SIG31 As Byte
        Dim ref0 As Byte
        Dim ref1 As Byte
        Dim ref2 As Byte
        Dim ref3 As Byte
        Dim ref4 As Byte
        Dim ref5 As Byte
        Dim ref6 As Byte
        Dim ref7 As Byte
        Dim ref8 As Byte
        Dim ref9 As Byte
        Dim ref10 As Byte
        Dim ref11 As Byte
        Dim ref12 As Byte
        Dim ref13 As Byte
        Dim ref14 As Byte
        Dim ref15 As Byte
        Dim X As Double
        Dim Y As Double
        Dim TSYU As Byte
        Dim MAXV As Byte
        Dim PR_TN As Short
        Dim TAN0 As Byte
        Dim TAN1 As Byte
        Dim TAN2 As Byte
        Dim TAN3 As Byte
        Dim TAN4 As Byte
        Dim TAN5 As Byte
        Dim TAN6 As Byte
        Dim TAN7 As Byte
        Dim MINL As Single
        Dim MAXL As Single
        Dim W_DC As Short
        Dim seq As Short
        Dim SATR0 As Byte
        Dim SATR1 As Byte
        Dim SATR2 As Byte
        Dim SATR3 As Byte
        Dim SATR4 As Byte
        Dim SATR5 As Byte
        Dim SATR6 As Byte
        Dim SATR7 As Byte
        Dim clr As Byte
        Dim PSWAPG As Byte
        Dim SGRP2 As Byte
        ''' <summary>
        ''' UseVia comes straight after SGRP2 here, with all the DUMY bytes after it, whereas
        ''' NETPARA places DUMY0 before UseVia.
        ''' </summary>
        Dim UseVia As Short
        Dim DUMY0 As Byte
        Dim DUMY1 As Byte
        Dim DUMY2 As Byte
        Dim DUMY3 As Byte
        Dim DUMY4 As Byte
        Dim DUMY5 As Byte
        Dim DUMY6 As Byte
        Dim DUMY7 As Byte
        Dim DUMY8 As Byte
        Dim DUMY9 As Byte
        ''' <summary>
        ''' DUMY10 has no matching field in NETPARA, where DUMY_Size stops at ten bytes.
        ''' </summary>
        Dim DUMY10 As Byte
    End Structure
End Module
