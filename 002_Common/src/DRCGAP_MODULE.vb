''' <summary>
''' Defines several record layouts for a pair of 3-D tables, gap of Singles and DCD of Shorts with
''' the same shape, indexed by slot, one of 36 rows, and slice. DRCGAP uses 64 slots and 11 slices
''' and OL4_DRCGAP uses 64 and 4. OLD, OL2 and OL3 use 32 and 4 and differ in whether layer and NO
''' are stored. Each layout's Load fills arrays sized by Initialize, so Initialize must come first.
''' Each _IO structure holds the same data as flat fixed arrays and converts to and from the 3-D
''' form through the private AccessDataGap helpers.
''' </summary>
Public Module DRCGAP_MODULE
Private Const gap_Size As Integer = 64
Private Const DCD_Size As Integer = 64
''' <summary>
''' 25343 and 9215 are upper bounds: 64*36*11 = 25344 and 64*36*4 = 9216 elements, the flat sizes
''' used by DRCGAP_IO and OL4_DRCGAP_IO.
''' </summary>
Private Const sum_Size As Integer = 25343
Private Const OL4_sum_Size As Integer = 9215

Public Const OLD_gap_Size As Integer = 32       '灰物閾値設定(須横材)
Public Const OLD_DCD_Size As Integer = 32
''' <summary>
''' 4751 is an upper bound, giving 4752 elements per flat array; conversion with width 32 over 4
''' slices walks the first 32*36*4 = 4608 of them.
''' </summary>
Public Const OLD_sum_Size As Integer = 4751

''' <summary>
''' Layout with 64 slots, 36 rows and 4 slices plus layer and NO; its file form stores no rank or
''' lengths.
''' </summary>
Public Structure OL4_DRCGAP : Implements System.ICloneable, IFixedArrayInterface, IBinnaryIO
    Public layer As Short

    Public gap(,,) As Single
    Public DCD(,,) As Short
    Public NO As Short
    ''' <summary>
    ''' Must run before Load, Clone or conversion, since the arrays start as Nothing; both arrays
    ''' become 64 by 36 by 4.
    ''' </summary>
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(gap_Size - 1, 35, 3), DCD(gap_Size - 1, 35, 3)
    End Sub

    ''' <summary>
    ''' Copies element by element into a fresh instance, because assigning the structure would share
    ''' the same gap and DCD arrays. The loop bounds come from Me, so Me must already be initialized
    ''' with this shape.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim A As New OL4_DRCGAP
        A.Initialize()
        A.layer = Me.layer
        For j As Integer = 0 To Me.gap.GetLength(0) - 1
            For ji As Integer = 0 To Me.gap.GetLength(1) - 1
                For i As Integer = 0 To Me.gap.GetLength(2) - 1
                    A.gap(j, ji, i) = Me.gap(j, ji, i)
                Next
            Next
        Next
        For j As Integer = 0 To Me.DCD.GetLength(0) - 1
            For ji As Integer = 0 To Me.DCD.GetLength(1) - 1
                For i As Integer = 0 To Me.DCD.GetLength(2) - 1
                    A.DCD(j, ji, i) = Me.DCD(j, ji, i)
                Next
            Next
        Next
        A.NO = Me.NO
        Return A
    End Function

    ''' <summary>
    ''' Reads layer, then 9216 Singles and 9216 Shorts with the first index varying fastest, then
    ''' NO: 2 + 36864 + 18432 + 2 = 55300 bytes. The lengths are fixed here rather than read, and
    ''' Load fills Me, so it must be called on the stored variable.
    ''' </summary>
    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        Me.layer = BR.ReadInt16     ' レイヤー
        Dim dcdLen0, dcdLen1, dcdLen2 As Int64
        Dim dcdRank As Int16
        Dim gapLen0, gapLen1, gapLen2 As Int64
        Dim gapRank As Int16 = 3

        gapLen2 = 4
        gapLen1 = 36
        gapLen0 = 64
        For I As Integer = 0 To CInt(gapLen2 - 1)
            For J As Integer = 0 To CInt(gapLen1 - 1)
                For C As Integer = 0 To CInt(gapLen0 - 1)
                    gap(C, J, I) = BR.ReadSingle      ' 時計検出閾値(μm)
                Next
            Next
        Next

        dcdRank = 3
        dcdLen2 = 4
        dcdLen1 = 36
        dcdLen0 = 64
        For I As Integer = 0 To CInt(dcdLen2 - 1)
            For J As Integer = 0 To CInt(dcdLen1 - 1)
                For C As Integer = 0 To CInt(dcdLen0 - 1)
                    DCD(C, J, I) = BR.ReadInt16      ' 時計検出閾値Dコード
                Next
            Next
        Next

        NO = BR.ReadInt16      ' NO
        Return True
    End Function

    ''' <summary>
    ''' Returns -1 without writing, so this layout is read here but not written.
    ''' </summary>
    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        Return -1
    End Function
End Structure

''' <summary>
''' Flat form of OL4_DRCGAP for fixed-size record I/O; each flat array holds 9216 elements in the
''' order the conversion helpers walk.
''' </summary>
Public Structure OL4_DRCGAP_IO : Implements IFixedArrayFileIO(Of OL4_DRCGAP)
    Const gap_Size As Integer = 64
    Const DCD_Size As Integer = 64
    Const sum_Size As Integer = 9215
    Public layer As Short
    <VBFixedArray(sum_Size)> Public gap() As Single
    <VBFixedArray(sum_Size)> Public DCD() As Short
    Public NO As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(sum_Size), DCD(sum_Size)
    End Sub

    ''' <summary>
    ''' Copies into toData, whose arrays must already be 64 by 36 by 4. Example: gap(7041) lands in
    ''' toData.gap(1, 2, 3), since 1 + 64*(2 + 36*3) = 7041.
    ''' </summary>
    Public Sub FromAccessData(ByRef toData As OL4_DRCGAP) Implements IFixedArrayFileIO(Of OL4_DRCGAP).FromAccessData
        toData.layer = Me.layer
        FromAccessDataGap(gap_Size, Me.gap, toData.gap)
        FromAccessDataGap(DCD_Size, Me.DCD, toData.DCD)
        toData.NO = Me.NO
    End Sub

    ''' <summary>
    ''' Reverse of FromAccessData; layer and NO travel beside the arrays.
    ''' </summary>
    Public Sub ToAccessData(ByRef fromData As OL4_DRCGAP) Implements IFixedArrayFileIO(Of OL4_DRCGAP).ToAccessData
        Me.layer = fromData.layer
        ToAccessDataGap(gap_Size, fromData.gap, gap)
        ToAccessDataGap(DCD_Size, fromData.DCD, DCD)
        Me.NO = fromData.NO

    End Sub
End Structure


''' <summary>
''' Layout with 64 slots, 36 rows and 11 slices, whose file form carries its own rank and lengths,
''' written by Save and read by Load.
''' </summary>
Public Structure DRCGAP : Implements System.ICloneable, IFixedArrayInterface, IBinnaryIO
    Public layer As Short

    Public gap(,,) As Single
    Public DCD(,,) As Short
    Public NO As Short
    ''' <summary>
    ''' Sizes both arrays 64 by 36 by 11; Load, Clone and the ND_ conversions all index within this
    ''' shape.
    ''' </summary>
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(gap_Size - 1, 35, 10), DCD(gap_Size - 1, 35, 10)
    End Sub

    ''' <summary>
    ''' Same deep copy as OL4_DRCGAP.Clone, for the 11-slice shape.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim A As New DRCGAP
        A.Initialize()
        A.layer = Me.layer
        For j As Integer = 0 To Me.gap.GetLength(0) - 1
            For ji As Integer = 0 To Me.gap.GetLength(1) - 1
                For i As Integer = 0 To Me.gap.GetLength(2) - 1
                    A.gap(j, ji, i) = Me.gap(j, ji, i)
                Next
            Next
        Next
        For j As Integer = 0 To Me.DCD.GetLength(0) - 1
            For ji As Integer = 0 To Me.DCD.GetLength(1) - 1
                For i As Integer = 0 To Me.DCD.GetLength(2) - 1
                    A.DCD(j, ji, i) = Me.DCD(j, ji, i)
                Next
            Next
        Next
        A.NO = Me.NO
        Return A
    End Function

    ''' <summary>
    ''' Reads layer, a rank word, then three Int64 lengths from the last dimension to the first,
    ''' then the values with the first index fastest. The same header and order come before DCD,
    ''' then NO. Lengths larger than 11, 36 or 64 raise an index error, because the arrays come from
    ''' Initialize.
    ''' </summary>
    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        Me.layer = BR.ReadInt16     ' レイヤー
        Dim dcdLen0, dcdLen1, dcdLen2 As Int64
        Dim dcdRank As Int16
        Dim gapLen0, gapLen1, gapLen2 As Int64
        ' The rank is consumed so that the three lengths after it line up; its value does not
        ' shape the loops.
        Dim gapRank As Int16 = BR.ReadInt16

        gapLen2 = BR.ReadInt64
        gapLen1 = BR.ReadInt64
        gapLen0 = BR.ReadInt64
        For I As Integer = 0 To CInt(gapLen2 - 1)
            For J As Integer = 0 To CInt(gapLen1 - 1)
                For C As Integer = 0 To CInt(gapLen0 - 1)
                    gap(C, J, I) = BR.ReadSingle      ' 時計検出閾値(μm)
                Next
            Next
        Next

        dcdRank = BR.ReadInt16
        dcdLen2 = BR.ReadInt64
        dcdLen1 = BR.ReadInt64
        dcdLen0 = BR.ReadInt64
        For I As Integer = 0 To CInt(dcdLen2 - 1)
            For J As Integer = 0 To CInt(dcdLen1 - 1)
                For C As Integer = 0 To CInt(dcdLen0 - 1)
                    DCD(C, J, I) = BR.ReadInt16      ' 時計検出閾値Dコード
                Next
            Next
        Next

        ' NO comes last, after the whole DCD block.
        NO = BR.ReadInt16      ' NO
        Return True
    End Function

    ''' <summary>
    ''' Writes the header Load expects: rank 3 as a Short, then lengths 11, 36 and 64. Total size is
    ''' 2 + 26 + 101376 + 26 + 50688 + 2 = 152120 bytes.
    ''' </summary>
    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        Dim i, j, k As Integer
        BW.Write(Me.layer)
        BW.Write(CShort(3))
        ' The L suffix makes these Long, so BinaryWriter writes eight bytes each to match
        ' ReadInt64 in Load; plain Integer constants would write four.
        BW.Write(10 + 1L)
        BW.Write(35 + 1L)
        BW.Write(63 + 1L)
        ' Last index outermost and first index innermost, the same order Load reads.
        For i = 0 To 10
            For j = 0 To 35
                For k = 0 To 63
                    BW.Write(gap(k, j, i))      ' 時計検出閾値(μm)
                Next
            Next
        Next

        BW.Write(CShort(3))
        BW.Write(10 + 1L)
        BW.Write(35 + 1L)
        BW.Write(63 + 1L)
        For i = 0 To 10
            For j = 0 To 35
                For k = 0 To 63
                    BW.Write(DCD(k, j, i))      ' 時計検出閾値Dコード
                Next
            Next
        Next

        BW.Write(Me.NO)      ' NO
        Return True
    End Function
End Structure


''' <summary>
''' Spreads a flat array into a [mySize, 36, 11] array with the first index fastest: flat index = C
''' + mySize*(J + 36*I). toData must already have that shape, and fromData must have at least
''' mySize*396 elements.
''' </summary>
Private Sub ND_FromAccessDataGap(Of ItemType)(ByVal mySize As Integer, _
ByRef fromData() As ItemType, ByRef toData(,,) As ItemType)
    Dim I As Integer
    Dim J As Integer
    Dim C As Integer
    Dim cnt As Integer = 0
    For I = 0 To 10
        For J = 0 To 35
            For C = 0 To mySize - 1
                toData(C, J, I) = fromData(cnt)
                cnt += 1
            Next
        Next
    Next
End Sub
''' <summary>
''' Inverse of ND_FromAccessDataGap with the same index formula, so a round trip leaves every value
''' in place.
''' </summary>
Private Sub ND_ToAccessDataGap(Of ItemType)(ByVal mySize As Integer, _
ByRef fromData(,,) As ItemType, ByRef toData() As ItemType)
    Dim I As Integer
    Dim J As Integer
    Dim C As Integer
    Dim cnt As Integer = 0
    For I = 0 To 10
        For J = 0 To 35
            For C = 0 To mySize - 1
                toData(cnt) = fromData(C, J, I)
                cnt += 1
            Next
        Next
    Next
End Sub

''' <summary>
''' Same walk as ND_FromAccessDataGap but over 4 slices, for the OLD, OL2, OL3 and OL4 layouts:
''' mySize*144 flat entries.
''' </summary>
Private Sub FromAccessDataGap(Of ItemType)(ByVal mySize As Integer, _
ByRef fromData() As ItemType, ByRef toData(,,) As ItemType)
    Dim I As Integer
    Dim J As Integer
    Dim C As Integer
    Dim cnt As Integer = 0
    For I = 0 To 3
        For J = 0 To 35
            For C = 0 To mySize - 1
                toData(C, J, I) = fromData(cnt)
                cnt += 1
            Next
        Next
    Next
End Sub
''' <summary>
''' Inverse of FromAccessDataGap, in the same 4-slice order.
''' </summary>
Private Sub ToAccessDataGap(Of ItemType)(ByVal mySize As Integer, _
ByRef fromData(,,) As ItemType, ByRef toData() As ItemType)
    Dim I As Integer
    Dim J As Integer
    Dim C As Integer
    Dim cnt As Integer = 0
    For I = 0 To 3
        For J = 0 To 35
            For C = 0 To mySize - 1
                toData(cnt) = fromData(C, J, I)
                cnt += 1
            Next
        Next
    Next
End Sub

''' <summary>
''' Flat form of DRCGAP; each array has 25344 elements, exactly 64*36*11, filled through the ND_
''' helpers.
''' </summary>
Public Structure DRCGAP_IO : Implements IFixedArrayFileIO(Of DRCGAP)
    Const gap_Size As Integer = 64
    Const DCD_Size As Integer = 64
    Const sum_Size As Integer = 25343
    Public layer As Short
    <VBFixedArray(sum_Size)> Public gap() As Single
    <VBFixedArray(sum_Size)> Public DCD() As Short
    Public NO As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(sum_Size), DCD(sum_Size)
    End Sub

    ''' <summary>
    ''' toData must be initialized first, since its 64 by 36 by 11 arrays receive the values.
    ''' </summary>
    Public Sub FromAccessData(ByRef toData As DRCGAP) Implements IFixedArrayFileIO(Of DRCGAP).FromAccessData
        toData.layer = Me.layer
        ND_FromAccessDataGap(gap_Size, Me.gap, toData.gap)
        ND_FromAccessDataGap(DCD_Size, Me.DCD, toData.DCD)
        toData.NO = Me.NO
    End Sub

    Public Sub ToAccessData(ByRef fromData As DRCGAP) Implements IFixedArrayFileIO(Of DRCGAP).ToAccessData
        Me.layer = fromData.layer
        ND_ToAccessDataGap(gap_Size, fromData.gap, gap)
        ND_ToAccessDataGap(DCD_Size, fromData.DCD, DCD)
        Me.NO = fromData.NO

    End Sub
End Structure


'1999/04/12  .\mxxx\gap1.datでは１レイヤのデータ長
Public Structure OLD_DRCGAP : Implements IFixedArrayInterface, IBinnaryIO
    ''' <summary>
    ''' gap and DCD only, 32 by 36 by 4, with no layer or NO field.
    ''' </summary>
    Public gap(,,) As Single
    Public DCD(,,) As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(OLD_gap_Size - 1, 35, 3), DCD(OLD_gap_Size - 1, 35, 3)
    End Sub


    ''' <summary>
    ''' Reads 4608 Singles then 4608 Shorts, first index fastest, 27648 bytes in all, with no header
    ''' or layer.
    ''' </summary>
    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        Dim dcdLen0, dcdLen1, dcdLen2 As Int64
        Dim dcdRank As Int16
        Dim gapLen0, gapLen1, gapLen2 As Int64
        Dim gapRank As Int16 = 3

        gapLen2 = 4
        gapLen1 = 36
        gapLen0 = 32
        For I As Integer = 0 To CInt(gapLen2 - 1)
            For J As Integer = 0 To CInt(gapLen1 - 1)
                For C As Integer = 0 To CInt(gapLen0 - 1)
                    gap(C, J, I) = BR.ReadSingle      ' 時計検出閾値(μm)
                Next
            Next
        Next

        dcdRank = 3
        dcdLen2 = 4
        dcdLen1 = 36
        dcdLen0 = 32
        For I As Integer = 0 To CInt(dcdLen2 - 1)
            For J As Integer = 0 To CInt(dcdLen1 - 1)
                For C As Integer = 0 To CInt(dcdLen0 - 1)
                    DCD(C, J, I) = BR.ReadInt16      ' 時計検出閾値Dコード
                Next
            Next
        Next
        Return True
    End Function

    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        Return -1
    End Function
End Structure
''' <summary>
''' Flat form of OLD_DRCGAP; FromAccessDataGap with width 32 fills and reads the first 4608 entries
''' of each 4752-element array.
''' </summary>
Public Structure OLD_DRCGAP_IO : Implements IFixedArrayFileIO(Of OLD_DRCGAP)
    Const gap_Size As Integer = 32
    Const DCD_Size As Integer = 32
    Const sum_Size As Integer = 4751
    <VBFixedArray(sum_Size)> Public gap() As Single
    <VBFixedArray(sum_Size)> Public DCD() As Short

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(sum_Size), DCD(sum_Size)
    End Sub

    Public Sub FromAccessData(ByRef toData As OLD_DRCGAP) Implements IFixedArrayFileIO(Of OLD_DRCGAP).FromAccessData
        FromAccessDataGap(gap_Size, Me.gap, toData.gap)
        FromAccessDataGap(DCD_Size, Me.DCD, toData.DCD)
    End Sub

    Public Sub ToAccessData(ByRef fromData As OLD_DRCGAP) Implements IFixedArrayFileIO(Of OLD_DRCGAP).ToAccessData
        ToAccessDataGap(gap_Size, fromData.gap, gap)
        ToAccessDataGap(DCD_Size, fromData.DCD, DCD)
    End Sub
End Structure

''' <summary>
''' Same arrays as OLD_DRCGAP, preceded by a Short layer: 27650 bytes per record.
''' </summary>
Public Structure OL2_DRCGAP : Implements IFixedArrayInterface, IBinnaryIO
    Public layer As Short
    Public gap(,,) As Single
    Public DCD(,,) As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(OLD_gap_Size - 1, 35, 3), DCD(OLD_gap_Size - 1, 35, 3)
    End Sub


    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        Me.layer = BR.ReadInt16
        Dim dcdLen0, dcdLen1, dcdLen2 As Int64
        Dim dcdRank As Int16
        Dim gapLen0, gapLen1, gapLen2 As Int64
        Dim gapRank As Int16 = 3

        gapLen2 = 4
        gapLen1 = 36
        gapLen0 = 32
        For I As Integer = 0 To CInt(gapLen2 - 1)
            For J As Integer = 0 To CInt(gapLen1 - 1)
                For C As Integer = 0 To CInt(gapLen0 - 1)
                    gap(C, J, I) = BR.ReadSingle      ' 時計検出閾値(μm)
                Next
            Next
        Next

        dcdRank = 3
        dcdLen2 = 4
        dcdLen1 = 36
        dcdLen0 = 32
        For I As Integer = 0 To CInt(dcdLen2 - 1)
            For J As Integer = 0 To CInt(dcdLen1 - 1)
                For C As Integer = 0 To CInt(dcdLen0 - 1)
                    DCD(C, J, I) = BR.ReadInt16      ' 時計検出閾値Dコード
                Next
            Next
        Next
        Return True
    End Function

    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        Return -1
    End Function

End Structure
''' <summary>
''' Flat form of OL2_DRCGAP; carries layer beside the two 4752-element arrays.
''' </summary>
Public Structure OL2_DRCGAP_IO : Implements IFixedArrayFileIO(Of OL2_DRCGAP)
    Const gap_Size As Integer = 32
    Const DCD_Size As Integer = 32
    Const sum_Size As Integer = 4751

    Public layer As Short
    <VBFixedArray(sum_Size)> Public gap() As Single
    <VBFixedArray(sum_Size)> Public DCD() As Short

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(sum_Size), DCD(sum_Size)
    End Sub

    Public Sub FromAccessData(ByRef toData As OL2_DRCGAP) Implements IFixedArrayFileIO(Of OL2_DRCGAP).FromAccessData
        toData.layer = Me.layer
        FromAccessDataGap(gap_Size, Me.gap, toData.gap)
        FromAccessDataGap(DCD_Size, Me.DCD, toData.DCD)
    End Sub

    Public Sub ToAccessData(ByRef fromData As OL2_DRCGAP) Implements IFixedArrayFileIO(Of OL2_DRCGAP).ToAccessData
        Me.layer = fromData.layer
        ToAccessDataGap(gap_Size, fromData.gap, gap)
        ToAccessDataGap(DCD_Size, fromData.DCD, DCD)
    End Sub
End Structure

''' <summary>
''' Like OL2_DRCGAP with a trailing Short NO: 27652 bytes per record, read as layer, gap, DCD, NO.
''' </summary>
Public Structure OL3_DRCGAP : Implements IFixedArrayInterface, IBinnaryIO
    Public layer As Short

    Public gap(,,) As Single
    Public DCD(,,) As Short
    Public NO As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(OLD_gap_Size - 1, 35, 3), DCD(OLD_gap_Size - 1, 35, 3)
    End Sub


    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        Me.layer = BR.ReadInt16     ' レイヤー
        Dim dcdLen0, dcdLen1, dcdLen2 As Int64
        Dim dcdRank As Int16
        Dim gapLen0, gapLen1, gapLen2 As Int64
        Dim gapRank As Int16 = 3

        gapLen2 = 4
        gapLen1 = 36
        gapLen0 = 32
        For I As Integer = 0 To CInt(gapLen2 - 1)
            For J As Integer = 0 To CInt(gapLen1 - 1)
                For C As Integer = 0 To CInt(gapLen0 - 1)
                    gap(C, J, I) = BR.ReadSingle      ' 時計検出閾値(μm)
                Next
            Next
        Next

        dcdRank = 3
        dcdLen2 = 4
        dcdLen1 = 36
        dcdLen0 = 32
        For I As Integer = 0 To CInt(dcdLen2 - 1)
            For J As Integer = 0 To CInt(dcdLen1 - 1)
                For C As Integer = 0 To CInt(dcdLen0 - 1)
                    DCD(C, J, I) = BR.ReadInt16      ' 時計検出閾値Dコード
                Next
            Next
        Next

        NO = BR.ReadInt16      ' NO
        Return True
    End Function

    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        Return -1
    End Function


End Structure
''' <summary>
''' Flat form of OL3_DRCGAP; same width-32, 4-slice conversion as OLD_DRCGAP_IO, plus layer and NO.
''' </summary>
Public Structure OL3_DRCGAP_IO : Implements IFixedArrayFileIO(Of OL3_DRCGAP)
    Const gap_Size As Integer = 32
    Const DCD_Size As Integer = 32
    Const sum_Size As Integer = 4751
    Public layer As Short
    <VBFixedArray(sum_Size)> Public gap() As Single
    <VBFixedArray(sum_Size)> Public DCD() As Short
    Public NO As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim gap(sum_Size), DCD(sum_Size)
    End Sub

    Public Sub FromAccessData(ByRef toData As OL3_DRCGAP) Implements IFixedArrayFileIO(Of OL3_DRCGAP).FromAccessData
        toData.layer = Me.layer
        FromAccessDataGap(gap_Size, Me.gap, toData.gap)
        FromAccessDataGap(DCD_Size, Me.DCD, toData.DCD)
        toData.NO = Me.NO
    End Sub

    Public Sub ToAccessData(ByRef fromData As OL3_DRCGAP) Implements IFixedArrayFileIO(Of OL3_DRCGAP).ToAccessData
        Me.layer = fromData.layer
        ToAccessDataGap(gap_Size, fromData.gap, gap)
        ToAccessDataGap(DCD_Size, fromData.DCD, DCD)
        Me.NO = fromData.NO
    End Sub
End Structure

End Module
