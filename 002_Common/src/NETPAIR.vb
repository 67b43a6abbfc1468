' Defines NETPAIR, a record of scalar fields and six fixed-length byte arrays, and
' NETPAIR_Declare, a flat mirror of the same fields with one Byte field per array element. A
' freshly declared NETPAIR holds Nothing in every array field, so Initialize or
' InitializeControlData has to run before the arrays are touched, and Clone builds on Initialize
' for that reason. NETPAIR_Declare has no arrays, so its whole content sits inline in the
' structure. FromManagedData fills it from a NETPAIR and ToManagedData writes it back, going
' element by element through private indexed properties that map an index to the matching named
' field.
Option Strict Off
Option Explicit On

Imports System

Public Module NETPAIR_MODULE
    ''' <summary>
    ''' Array lengths in bytes: SIG holds 32, ref1 and ref2 hold 16 each, and TAN1, TAN2 and SATR
    ''' hold 8 each. Every ReDim and VBFixedArray below passes the size minus one because Visual
    ''' Basic bounds name the last index, not the count.
    ''' </summary>
    Private Const SIG_Size As Integer = 4 * 8
    Private Const ref_Size As Integer = 2 * 8
    Private Const TAN_Size As Integer = 1 * 8
    Private Const SATR_Size As Integer = 1 * 8
	''' <summary>
	''' VBFixedArray records each array's declared length, but a new NETPAIR still holds Nothing in
	''' each array field until Initialize or InitializeControlData runs ReDim on it.
	''' </summary>
	Public Structure NETPAIR
	    Implements System.ICloneable, IFixedArrayInterface, IHasControlData
        Public flg As Byte
        Public iid As Byte
        Public seq As Short
        ''' <summary>
        ''' 32 bytes, indexes 0 to 31, mirrored in NETPAIR_Declare as SIG0 through SIG31.
        ''' </summary>
        <VBFixedArray(SIG_Size - 1)> Public SIG() As Byte
        <VBFixedArray(ref_Size - 1)> Public ref1() As Byte
        <VBFixedArray(TAN_Size - 1)> Public TAN1() As Byte
        <VBFixedArray(ref_Size - 1)> Public ref2() As Byte
        <VBFixedArray(TAN_Size - 1)> Public TAN2() As Byte
        Public MAXV As Byte
        Public dmy As Byte
        Public W_DC As Short
        ''' <summary>
        ''' Initialize sets MINL and MAXL to -1, while InitializeControlData sets them to 0.
        ''' </summary>
        Public MINL As Single
        Public MAXL As Single
        <VBFixedArray(SATR_Size - 1)> Public SATR() As Byte

        ''' <summary>
        ''' Sets the defaults for a new record: iid &amp;HE, MAXV &amp;HFF, MINL and MAXL -1, and
        ''' everything else zero, with each array reallocated as a zero-filled block of its declared
        ''' length. dmy is not assigned here, so it keeps whatever value the structure already held.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            flg = 0
            iid = &HE
            seq = 0
            ' ReDim without Preserve discards any previous array, so old bytes never survive a
            ' reinitialization.
            ReDim SIG(SIG_Size - 1)
            ReDim ref1(ref_Size - 1)
            ReDim TAN1(TAN_Size - 1)
            ReDim ref2(ref_Size - 1)
            ReDim TAN2(TAN_Size - 1)
            MAXV = &HFF
            W_DC = 0
            MINL = -1
            MAXL = -1
            ReDim SATR(SATR_Size - 1)
        End Sub
        ''' <summary>
        ''' Same allocation as Initialize, but MAXV, MINL and MAXL become 0 instead of &amp;HFF and
        ''' -1. dmy is again left untouched.
        ''' </summary>
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            flg = 0
            iid = &HE
            seq = 0
            ReDim SIG(SIG_Size - 1)
            ReDim ref1(ref_Size - 1)
            ReDim TAN1(TAN_Size - 1)
            ReDim ref2(ref_Size - 1)
            ReDim TAN2(TAN_Size - 1)
            MAXV = 0
            W_DC = 0
            MINL = 0
            MAXL = 0
            ReDim SATR(SATR_Size - 1)
        End Sub

        ''' <summary>
        ''' Returns a boxed copy as Object. Initialize runs first so every array in the copy exists
        ''' at its declared length before CopyUtility.CopyArray receives it. The scalar fields are
        ''' then assigned directly, overwriting the defaults Initialize set.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim data As New NETPAIR()
            data.Initialize()
            data.flg = flg
            data.iid = iid
            data.seq = seq
            ' Arrays are reference types, so writing data.SIG = SIG would leave both records
            ' pointing at one buffer; the arrays go through CopyUtility.CopyArray instead.
            CopyUtility.CopyArray(SIG, data.SIG)
            CopyUtility.CopyArray(ref1, data.ref1)
            CopyUtility.CopyArray(TAN1, data.TAN1)
            CopyUtility.CopyArray(ref2, data.ref2)
            CopyUtility.CopyArray(TAN2, data.TAN2)
            data.MAXV = MAXV
            ' dmy is copied even though neither initializer sets it.
            data.dmy = dmy
            data.W_DC = W_DC
            data.MINL = MINL
            data.MAXL = MAXL
            CopyUtility.CopyArray(SATR, data.SATR)
            Return data
        End Function

    End Structure
    ''' <summary>
    ''' Flat counterpart of NETPAIR with no array fields: every array element is its own Byte field,
    ''' in NETPAIR's order, so the entire record is stored inline. Structures default to sequential
    ''' layout, and each field here falls on a multiple of its own size (W_DC at offset 86, MINL at
    ''' 88, MAXL at 92, SATR0 at 96). That makes the fields fill bytes 0 to 103 with no gaps.
    ''' </summary>
    Friend Structure NETPAIR_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of NETPAIR)
	    Public flg As Byte
	    Public iid As Byte
        Public seq As Short
        ''' <summary>
        ''' SIG0 to SIG31 hold NETPAIR.SIG elements 0 to 31, at byte offsets 4 to 35.
        ''' </summary>
        Public SIG0 As Byte
        Public SIG1 As Byte
        Public SIG2 As Byte
        Public SIG3 As Byte
        Public SIG4 As Byte
        Public SIG5 As Byte
        Public SIG6 As Byte
        Public SIG7 As Byte
        Public SIG8 As Byte
        Public SIG9 As Byte
        Public SIG10 As Byte
        Public SIG11 As Byte
        Public SIG12 As Byte
        Public SIG13 As Byte
        Public SIG14 As Byte
        Public SIG15 As Byte
        Public SIG16 As Byte
        Public SIG17 As Byte
        Public SIG18 As Byte
        Public SIG19 As Byte
        Public SIG20 As Byte
        Public SIG21 As Byte
        Public SIG22 As Byte
        Public SIG23 As Byte
        Public SIG24 As Byte
        Public SIG25 As Byte
        Public SIG26 As Byte
        Public SIG27 As Byte
        Public SIG28 As Byte
        Public SIG29 As Byte
        Public SIG30 As Byte
        Public SIG31 As Byte
        ''' <summary>
        ''' ref1_0 to ref1_15 mirror NETPAIR.ref1 at offsets 36 to 51.
        ''' </summary>
        Public ref1_0 As Byte
        Public ref1_1 As Byte
        Public ref1_2 As Byte
        Public ref1_3 As Byte
        Public ref1_4 As Byte
        Public ref1_5 As Byte
        Public ref1_6 As Byte
        Public ref1_7 As Byte
        Public ref1_8 As Byte
        Public ref1_9 As Byte
        Public ref1_10 As Byte
        Public ref1_11 As Byte
        Public ref1_12 As Byte
        Public ref1_13 As Byte
        Public ref1_14 As Byte
        Public ref1_15 As Byte
        ''' <summary>
        ''' TAN1_0 to TAN1_7 mirror NETPAIR.TAN1 at offsets 52 to 59.
        ''' </summary>
        Public TAN1_0 As Byte
        Public TAN1_1 As Byte
        Public TAN1_2 As Byte
        Public TAN1_3 As Byte
        Public TAN1_4 As Byte
        Public TAN1_5 As Byte
        Public TAN1_6 As Byte
        Public TAN1_7 As Byte
        ''' <summary>
        ''' ref2 elements, offsets 60 to 75.
        ''' </summary>
        Public ref2_0 As Byte
        Public ref2_1 As Byte
        Public ref2_2 As Byte
        Public ref2_3 As Byte
        Public ref2_4 As Byte
        Public ref2_5 As Byte
        Public ref2_6 As Byte
        Public ref2_7 As Byte
        Public ref2_8 As Byte
        Public ref2_9 As Byte
        Public ref2_10 As Byte
        Public ref2_11 As Byte
        Public ref2_12 As Byte
        Public ref2_13 As Byte
        Public ref2_14 As Byte
        Public ref2_15 As Byte
        ''' <summary>
        ''' TAN2 elements, offsets 76 to 83.
        ''' </summary>
        Public TAN2_0 As Byte
        Public TAN2_1 As Byte
        Public TAN2_2 As Byte
        Public TAN2_3 As Byte
        Public TAN2_4 As Byte
        Public TAN2_5 As Byte
        Public TAN2_6 As Byte
        Public TAN2_7 As Byte
        ''' <summary>
        ''' The scalars after the arrays keep NETPAIR's order; the two single bytes MAXV and dmy
        ''' bring W_DC to the even offset 86.
        ''' </summary>
        Public MAXV As Byte
        Public dmy As Byte
        Public W_DC As Short
        Public MINL As Single
        Public MAXL As Single
        ''' <summary>
        ''' SATR0 to SATR7 mirror NETPAIR.SATR and end the record at byte 103.
        ''' </summary>
        Public SATR0 As Byte
        Public SATR1 As Byte
        Public SATR2 As Byte
        Public SATR3 As Byte
        Public SATR4 As Byte
        Public SATR5 As Byte
        Public SATR6 As Byte
        Public SATR7 As Byte

        ''' <summary>
        ''' Indexed view over SIG0 to SIG31, so the copy loops can address the named fields like an
        ''' array. Reading an index outside 0 to 31 yields SIG0; for example, SIG(-1) and SIG(32)
        ''' both return SIG0's value.
        ''' </summary>
        Private Property SIG(ByVal index As Integer) As Byte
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
                        Return SIG0
                End Select
            End Get
            Set(ByVal value As Byte)
                ' Writing an index outside 0 to 31 matches no Case and changes nothing, so SIG(32)
                ' = 5 leaves every field as it was.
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
        ''' Same mapping for ref1_0 to ref1_15: reads outside 0 to 15 return ref1_0, and writes
        ''' outside that range are ignored.
        ''' </summary>
        Private Property ref1(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return ref1_0
                    Case 1
                        Return ref1_1
                    Case 2
                        Return ref1_2
                    Case 3
                        Return ref1_3
                    Case 4
                        Return ref1_4
                    Case 5
                        Return ref1_5
                    Case 6
                        Return ref1_6
                    Case 7
                        Return ref1_7
                    Case 8
                        Return ref1_8
                    Case 9
                        Return ref1_9
                    Case 10
                        Return ref1_10
                    Case 11
                        Return ref1_11
                    Case 12
                        Return ref1_12
                    Case 13
                        Return ref1_13
                    Case 14
                        Return ref1_14
                    Case 15
                        Return ref1_15
                    Case Else
                        Return ref1_0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        ref1_0 = value
                    Case 1
                        ref1_1 = value
                    Case 2
                        ref1_2 = value
                    Case 3
                        ref1_3 = value
                    Case 4
                        ref1_4 = value
                    Case 5
                        ref1_5 = value
                    Case 6
                        ref1_6 = value
                    Case 7
                        ref1_7 = value
                    Case 8
                        ref1_8 = value
                    Case 9
                        ref1_9 = value
                    Case 10
                        ref1_10 = value
                    Case 11
                        ref1_11 = value
                    Case 12
                        ref1_12 = value
                    Case 13
                        ref1_13 = value
                    Case 14
                        ref1_14 = value
                    Case 15
                        ref1_15 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Same mapping for ref2_0 to ref2_15, with ref2_0 returned for any index outside 0 to 15
        ''' and out-of-range writes ignored.
        ''' </summary>
        Private Property ref2(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return ref2_0
                    Case 1
                        Return ref2_1
                    Case 2
                        Return ref2_2
                    Case 3
                        Return ref2_3
                    Case 4
                        Return ref2_4
                    Case 5
                        Return ref2_5
                    Case 6
                        Return ref2_6
                    Case 7
                        Return ref2_7
                    Case 8
                        Return ref2_8
                    Case 9
                        Return ref2_9
                    Case 10
                        Return ref2_10
                    Case 11
                        Return ref2_11
                    Case 12
                        Return ref2_12
                    Case 13
                        Return ref2_13
                    Case 14
                        Return ref2_14
                    Case 15
                        Return ref2_15
                    Case Else
                        Return ref2_0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        ref2_0 = value
                    Case 1
                        ref2_1 = value
                    Case 2
                        ref2_2 = value
                    Case 3
                        ref2_3 = value
                    Case 4
                        ref2_4 = value
                    Case 5
                        ref2_5 = value
                    Case 6
                        ref2_6 = value
                    Case 7
                        ref2_7 = value
                    Case 8
                        ref2_8 = value
                    Case 9
                        ref2_9 = value
                    Case 10
                        ref2_10 = value
                    Case 11
                        ref2_11 = value
                    Case 12
                        ref2_12 = value
                    Case 13
                        ref2_13 = value
                    Case 14
                        ref2_14 = value
                    Case 15
                        ref2_15 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' TAN1 covers indexes 0 to 7: a read of TAN1(8) returns TAN1_0, and a write to TAN1(8) is
        ''' dropped.
        ''' </summary>
        Private Property TAN1(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return TAN1_0
                    Case 1
                        Return TAN1_1
                    Case 2
                        Return TAN1_2
                    Case 3
                        Return TAN1_3
                    Case 4
                        Return TAN1_4
                    Case 5
                        Return TAN1_5
                    Case 6
                        Return TAN1_6
                    Case 7
                        Return TAN1_7
                    Case Else
                        Return TAN1_0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        TAN1_0 = value
                    Case 1
                        TAN1_1 = value
                    Case 2
                        TAN1_2 = value
                    Case 3
                        TAN1_3 = value
                    Case 4
                        TAN1_4 = value
                    Case 5
                        TAN1_5 = value
                    Case 6
                        TAN1_6 = value
                    Case 7
                        TAN1_7 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' TAN2 follows the same 0 to 7 rule, falling back to TAN2_0 on reads.
        ''' </summary>
        Private Property TAN2(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0
                        Return TAN2_0
                    Case 1
                        Return TAN2_1
                    Case 2
                        Return TAN2_2
                    Case 3
                        Return TAN2_3
                    Case 4
                        Return TAN2_4
                    Case 5
                        Return TAN2_5
                    Case 6
                        Return TAN2_6
                    Case 7
                        Return TAN2_7
                    Case Else
                        Return TAN2_0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0
                        TAN2_0 = value
                    Case 1
                        TAN2_1 = value
                    Case 2
                        TAN2_2 = value
                    Case 3
                        TAN2_3 = value
                    Case 4
                        TAN2_4 = value
                    Case 5
                        TAN2_5 = value
                    Case 6
                        TAN2_6 = value
                    Case 7
                        TAN2_7 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' SATR follows the same 0 to 7 rule, falling back to SATR0 on reads.
        ''' </summary>
        Private Property SATR(ByVal index As Integer) As Byte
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
                        Return SATR0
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
        ''' Copies a NETPAIR into the flat fields. Each loop's bound comes from fromData's own
        ''' array, so fromData must have had its arrays allocated by Initialize,
        ''' InitializeControlData or Clone; an array field still holding Nothing makes GetLength
        ''' throw a NullReferenceException. With arrays at their declared lengths, every named field
        ''' is written exactly once.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As NETPAIR) Implements Declare_UTILITY.IDeclareInterface(Of NETPAIR).FromManagedData
            flg = fromData.flg
            iid = fromData.iid
            seq = fromData.seq
	        ' For a 32-byte SIG the loop runs i from 0 to 31 and stores SIG(i) into SIGi. Any
	        ' bytes past index 31 in a longer source array would reach the setter's unmatched
	        ' indexes and be dropped.
	        For i As Integer = CInt(0) To CInt(fromData.SIG.GetLength(0) - 1)
                SIG(i) = fromData.SIG(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(fromData.ref1.GetLength(0) - 1)
                ref1(i) = fromData.ref1(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(fromData.TAN1.GetLength(0) - 1)
                TAN1(i) = fromData.TAN1(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(fromData.ref2.GetLength(0) - 1)
                ref2(i) = fromData.ref2(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(fromData.TAN2.GetLength(0) - 1)
                TAN2(i) = fromData.TAN2(i)
	        Next 
            ' The scalar fields copy straight across, dmy included, so a round trip through both
            ' methods carries every field of the record.
            MAXV = fromData.MAXV
            dmy = fromData.dmy
            W_DC = fromData.W_DC
            MINL = fromData.MINL
            MAXL = fromData.MAXL
	        For i As Integer = CInt(0) To CInt(fromData.SATR.GetLength(0) - 1)
                SATR(i) = fromData.SATR(i)
	        Next 
        End Sub
        ''' <summary>
        ''' Writes the flat fields back into an existing NETPAIR passed ByRef. The loop bounds come
        ''' from toData's arrays, so toData must already have them allocated at their declared
        ''' lengths, for example by calling Initialize first. The arrays are filled in place rather
        ''' than replaced, so any other reference to them sees the new bytes.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As NETPAIR) Implements Declare_UTILITY.IDeclareInterface(Of NETPAIR).ToManagedData
            toData.flg = flg
            toData.iid = iid
            toData.seq = seq
            ' With a 32-byte SIG array this reads SIG0 to SIG31 in order. If toData's array were
            ' longer, indexes past 31 would read SIG0 through the getter's Case Else.
            For i As Integer = CInt(0) To CInt(toData.SIG.GetLength(0) - 1)
                toData.SIG(i) = SIG(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(toData.ref1.GetLength(0) - 1)
                toData.ref1(i) = ref1(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(toData.TAN1.GetLength(0) - 1)
                toData.TAN1(i) = TAN1(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(toData.ref2.GetLength(0) - 1)
                toData.ref2(i) = ref2(i)
	        Next 
	        For i As Integer = CInt(0) To CInt(toData.TAN2.GetLength(0) - 1)
                toData.TAN2(i) = TAN2(i)
	        Next 
            toData.MAXV = MAXV
            toData.dmy = dmy
            toData.W_DC = W_DC
            toData.MINL = MINL
            toData.MAXL = MAXL
	        ' SATR comes last, matching its position at offsets 96 to 103 of the flat layout.
	        For i As Integer = CInt(0) To CInt(toData.SATR.GetLength(0) - 1)
                toData.SATR(i) = SATR(i)
	        Next 
        End Sub
    End Structure
	
End Module
