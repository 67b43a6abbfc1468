Option Explicit On
Imports System.Runtime.InteropServices
Public Module NETPARA2_MODULE
    ''' <summary>
    ''' Each _Size is the upper bound of a zero-based array, not its length. GRP_Size 11 gives 12
    ''' elements, GRP(0) to GRP(11), so every MarshalAs SizeConst adds 1.
    ''' </summary>
    Private Const GRP_Size As Integer = 11
    ''' <summary>
    ''' A SIG_Size of 31 gives 32 signal bytes. With the 4 leading bytes and the 12 GRP bytes before
    ''' it, SIG occupies offsets 16 to 47 of the native record.
    ''' </summary>
    Private Const SIG_Size As Integer = 31
    ''' <summary>
    ''' A ref_Size of 15 gives 16 bytes. ref therefore ends at offset 64, which is exactly where the
    ''' Double X must start.
    ''' </summary>
    Private Const ref_Size As Integer = 15
    ''' <summary>
    ''' A TAN_Size of 7 gives 8 bytes, at offsets 84 to 91. That leaves MINL at 92, which is a
    ''' multiple of 4, so the Single needs no padding.
    ''' </summary>
    Private Const TAN_Size As Integer = 7
    ''' <summary>
    ''' A SATR_Size of 7 gives 8 bytes, at offsets 104 to 111, directly after the two Shorts W_DC
    ''' and seq.
    ''' </summary>
    Private Const SATR_Size As Integer = 7
    ''' <summary>
    ''' A DUMY_Size of 12 gives 13 bytes. clr, PSWAPG and SGRP2 fill offsets 112 to 114, and DUMY
    ''' then fills 115 to 127, so pln starts exactly at 128. Changing this count moves pln and vct
    ''' and can add padding before pln.
    ''' </summary>
    Private Const DUMY_Size As Integer = 12
    ''' <summary>
    ''' A pln_Size of 63 gives 64 Singles, at offsets 128 to 383, which puts vct at 384.
    ''' </summary>
    Private Const pln_Size As Integer = 63

    ''' <summary>
    ''' Array-based part record. Its arrays are Nothing until Initialize runs, so call Initialize on
    ''' every new instance before indexing it or passing it to ToManagedData.
    ''' </summary>
    Public Structure NETPARA2
        Implements IFixedArrayInterface
        ''' <summary>
        ''' flg, iid, STYP and SFLG take offsets 0 to 3 of the native record, one byte each, so GRP
        ''' starts at offset 4.
        ''' </summary>
        Dim flg As Byte
        Dim iid As Byte
        Dim STYP As Byte
        Dim SFLG As Byte
        ''' <summary>
        ''' ByValArray fixes the native size at 12 inline bytes, so the managed array must hold
        ''' exactly that many.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(GRP_Size + 1))> <VBFixedArray(GRP_Size)> Dim GRP() As Byte  '//グループ構成Byte
        ''' <summary>
        ''' VBFixedArray only records the bounds; it does not allocate the array. That is why SIG
        ''' and the other arrays stay Nothing until Initialize is called.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(SIG_Size + 1))> <VBFixedArray(SIG_Size)> Dim SIG() As Byte  '//信号リスト
        ''' <summary>
        ''' ref ends at offset 63. Shrinking it, or any earlier array, would leave X unaligned and
        ''' make the marshaller insert padding that NETPARA2_Declare does not have unless it is
        ''' changed the same way.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(ref_Size + 1))> <VBFixedArray(ref_Size)> Dim ref() As Byte  '//回路参照文字列
        ''' <summary>
        ''' The four leading bytes plus 12 + 32 + 16 array bytes put X at offset 64. That is already
        ''' a multiple of 8, so no padding comes before this Double.
        ''' </summary>
        Dim X As Double      '//部品配置X座標
        ''' <summary>
        ''' Y follows X at offset 72, and both are copied as plain 8-byte values.
        ''' </summary>
        Dim Y As Double      '//部品配置Y座標
        ''' <summary>
        ''' TSYU and MAXV sit at offsets 80 and 81. This puts the Short PR_TN at 82, a multiple of
        ''' 2, so no padding is needed.
        ''' </summary>
        Dim TSYU As Byte    '//端子種類
        Dim MAXV As Byte    '//入力最大電圧
        Dim PR_TN As Short  '//部品端子数
        ''' <summary>
        ''' sizeconst here takes the Integer constant expression without CInt, which gives the same
        ''' value as the CInt form used on the other arrays.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=(TAN_Size + 1))> <VBFixedArray(TAN_Size)> Dim TAN() As Byte  '//端子番号
        ''' <summary>
        ''' MINL at 92 and MAXL at 96 are each 4 bytes, which puts W_DC at 100.
        ''' </summary>
        Dim MINL As Single '//部品最短配線長
        Dim MAXL As Single '//部品最長配線長
        ''' <summary>
        ''' W_DC at offset 100 and seq at 102 are 2-byte Shorts. They end at 104, where SATR begins.
        ''' </summary>
        Dim W_DC As Short    '//電車通電区間
        Dim seq As Short    '//制御部属性
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=(SATR_Size + 1))> <VBFixedArray(SATR_Size)> Dim SATR() As Byte
        ''' <summary>
        ''' clr, PSWAPG and SGRP2 are single bytes at offsets 112, 113 and 114, so no alignment
        ''' applies to them.
        ''' </summary>
        Dim clr As Byte
        Dim PSWAPG As Byte  '//スワップグループID
        Dim SGRP2 As Byte   '2013.12.11 add
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(DUMY_Size + 1))> <VBFixedArray(DUMY_Size)> Dim DUMY() As Byte  'ダミー
        ''' <summary>
        ''' 64 Singles, which is 256 bytes in the native layout.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(pln_Size + 1))> <VBFixedArray(pln_Size)> Dim pln() As Single  '//プロット座標
        ''' <summary>
        ''' vct is 4 bytes at offset 384, so the fields end at 388. Because the structure contains
        ''' Doubles, the sequential layout pads its total size up to the next multiple of 8.
        ''' </summary>
        Dim vct As Integer   '//ベクトル

        ''' <summary>
        ''' ReDim takes the upper bound, so each array gets Size + 1 elements, matching the numbered
        ''' fields of NETPARA2_Declare. Any previous contents are discarded.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' Initialize changes the structure it is called on. Calling it on a temporary copy,
            ' such as a value returned from a function or property, leaves the original's arrays
            ' Nothing. Copying a NETPARA2 copies only the array references, so copies share their
            ' arrays until one of them is initialized again.
            ReDim GRP(GRP_Size)
            ReDim SIG(SIG_Size)
            ReDim ref(ref_Size)
            ReDim TAN(TAN_Size)
            ReDim SATR(SATR_Size)
            ReDim DUMY(DUMY_Size)
            ReDim pln(pln_Size)
        End Sub
    End Structure

    ''' <summary>
    ''' Flat copy of NETPARA2 with each array spelled out as numbered fields. Both structures
    ''' describe one native record, so the fields here must keep the same order and widths as in
    ''' NETPARA2. Adding, removing or moving a field in only one of them shifts every later offset.
    ''' </summary>
    Friend Structure NETPARA2_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of [NETPARA2])
        ''' <summary>
        ''' Every field here is a primitive value with no arrays or references, so its managed
        ''' layout is the native layout. The offsets noted on NETPARA2 (X at 64, pln at 128, vct at
        ''' 384) apply here field for field.
        ''' </summary>
        Dim flg As Byte
        Dim IID As Byte
        Dim STYP As Byte
        Dim SFLG As Byte
        ''' <summary>
        ''' GRP0 to GRP11 stand for GRP(0) to GRP(11). SIG, ref, TAN, SATR, DUMY and pln below
        ''' follow the same numbering.
        ''' </summary>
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
        Dim GRP11 As Byte  '//グループ構成Byte
        ''' <summary>
        ''' SIG0 is at offset 16, immediately after GRP11 at offset 15.
        ''' </summary>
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
        Dim SIG31 As Byte  '//信号リスト
        ''' <summary>
        ''' ref0 is at offset 48. ref15 is at 63, the last byte before X.
        ''' </summary>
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
        Dim ref15 As Byte  '//回路参照文字列
        ''' <summary>
        ''' X lands on offset 64 here too, because the 4 + 12 + 32 + 16 single-byte fields before it
        ''' need no padding.
        ''' </summary>
        Dim X As Double      '//部品配置X座標
        Dim Y As Double      '//部品配置Y座標
        Dim TSYU As Byte    '//端子種類
        Dim MAXV As Byte    '//入力最大電圧
        Dim PR_TN As Short  '//部品端子数
        ''' <summary>
        ''' TAN0 to TAN7 fill offsets 84 to 91, after PR_TN at 82.
        ''' </summary>
        Dim TAN0 As Byte
        Dim TAN1 As Byte
        Dim TAN2 As Byte
        Dim TAN3 As Byte
        Dim TAN4 As Byte
        Dim TAN5 As Byte
        Dim TAN6 As Byte
        Dim TAN7 As Byte  '//端子番号
        Dim MINL As Single '//部品最短配線長
        Dim MAXL As Single '//部品最長配線長
        Dim W_DC As Short    '//電車通電区間
        Dim seq As Short    '//制御部属性
        ''' <summary>
        ''' SATR0 to SATR7 fill offsets 104 to 111.
        ''' </summary>
        Dim SATR0 As Byte
        Dim SATR1 As Byte
        Dim SATR2 As Byte
        Dim SATR3 As Byte
        Dim SATR4 As Byte
        Dim SATR5 As Byte
        Dim SATR6 As Byte
        Dim SATR7 As Byte
        Dim clr As Byte
        Dim PSWAPG As Byte  '//スワップグループID
        Dim SGRP2 As Byte   '2013.12.11 add
        ''' <summary>
        ''' DUMY0 to DUMY12 fill offsets 115 to 127, so pln0 begins at 128 with no gap.
        ''' </summary>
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
        Dim DUMY10 As Byte
        Dim DUMY11 As Byte
        Dim DUMY12 As Byte  'ダミー
        ''' <summary>
        ''' pln0 to pln63 are 64 Singles at offsets 128 to 383. pln0 also serves as the fallback
        ''' value of the pln reader.
        ''' </summary>
        Dim pln0 As Single
        Dim pln1 As Single
        Dim pln2 As Single
        Dim pln3 As Single
        Dim pln4 As Single
        Dim pln5 As Single
        Dim pln6 As Single
        Dim pln7 As Single
        Dim pln8 As Single
        Dim pln9 As Single
        Dim pln10 As Single
        Dim pln11 As Single
        Dim pln12 As Single
        Dim pln13 As Single
        Dim pln14 As Single
        Dim pln15 As Single
        Dim pln16 As Single
        Dim pln17 As Single
        Dim pln18 As Single
        Dim pln19 As Single
        Dim pln20 As Single
        Dim pln21 As Single
        Dim pln22 As Single
        Dim pln23 As Single
        Dim pln24 As Single
        Dim pln25 As Single
        Dim pln26 As Single
        Dim pln27 As Single
        Dim pln28 As Single
        Dim pln29 As Single
        Dim pln30 As Single
        Dim pln31 As Single
        Dim pln32 As Single
        Dim pln33 As Single
        Dim pln34 As Single
        Dim pln35 As Single
        Dim pln36 As Single
        Dim pln37 As Single
        Dim pln38 As Single
        Dim pln39 As Single
        Dim pln40 As Single
        Dim pln41 As Single
        Dim pln42 As Single
        Dim pln43 As Single
        Dim pln44 As Single
        Dim pln45 As Single
        Dim pln46 As Single
        Dim pln47 As Single
        Dim pln48 As Single
        Dim pln49 As Single
        Dim pln50 As Single
        Dim pln51 As Single
        Dim pln52 As Single
        Dim pln53 As Single
        Dim pln54 As Single
        Dim pln55 As Single
        Dim pln56 As Single
        Dim pln57 As Single
        Dim pln58 As Single
        Dim pln59 As Single
        Dim pln60 As Single
        Dim pln61 As Single
        Dim pln62 As Single
        Dim pln63 As Single    '//プロット座標
        ''' <summary>
        ''' vct at offset 384 must stay the last field, to match the final field of NETPARA2.
        ''' </summary>
        Dim vct As Integer    '//ベクトル

        ''' <summary>
        ''' Indexed read over the numbered fields. An index outside 0 to 11 returns 0 instead of
        ''' raising an error. SIG, ref, TAN, SATR and DUMY behave the same way for their own ranges.
        ''' </summary>
        Private Function GRP(ByVal index As Integer) As Byte
            ' The Select checks the index against literal cases. Within the array's own bounds
            ' each index maps to the field with the same number; for example, index 5 returns
            ' GRP5.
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
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' ToManagedData calls this with i from 0 to 31 when toData.SIG holds 32 elements after
        ''' Initialize, so every call hits a numbered case. For example, i = 31 returns SIG31.
        ''' </summary>
        Private Function SIG(ByVal index As Integer) As Byte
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
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Within its range this maps 0 to 15 onto ref0 to ref15, so a 16-element ref array is
        ''' filled completely and in order.
        ''' </summary>
        Private Function ref(ByVal index As Integer) As Byte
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
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Within its range this maps 0 to 7 onto TAN0 to TAN7, matching the 8-element TAN array
        ''' produced by ReDim TAN(7).
        ''' </summary>
        Private Function TAN(ByVal index As Integer) As Byte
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
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Within its range this maps 0 to 7 onto SATR0 to SATR7, matching the 8-element SATR array
        ''' produced by ReDim SATR(7).
        ''' </summary>
        Private Function SATR(ByVal index As Integer) As Byte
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
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' DUMY has 13 numbered fields, so this reader has cases 0 to 12 rather than stopping at 11
        ''' like GRP.
        ''' </summary>
        Private Function DUMY(ByVal index As Integer) As Byte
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
                Case 10
                    Return DUMY10
                Case 11
                    Return DUMY11
                Case 12
                    Return DUMY12
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Unlike the byte readers, an index outside 0 to 63 returns pln0, not 0.
        ''' </summary>
        Private Function pln(ByVal index) As Single
            ' index has no declared type, so it is an Object. Each Integer passed in is boxed, and
            ' the Case comparisons are made at run time on that boxed value.
            Select Case index
                Case 0
                    Return pln0
                Case 1
                    Return pln1
                Case 2
                    Return pln2
                Case 3
                    Return pln3
                Case 4
                    Return pln4
                Case 5
                    Return pln5
                Case 6
                    Return pln6
                Case 7
                    Return pln7
                Case 8
                    Return pln8
                Case 9
                    Return pln9
                Case 10
                    Return pln10
                Case 11
                    Return pln11
                Case 12
                    Return pln12
                Case 13
                    Return pln13
                Case 14
                    Return pln14
                Case 15
                    Return pln15
                Case 16
                    Return pln16
                Case 17
                    Return pln17
                Case 18
                    Return pln18
                Case 19
                    Return pln19
                Case 20
                    Return pln20
                Case 21
                    Return pln21
                Case 22
                    Return pln22
                Case 23
                    Return pln23
                Case 24
                    Return pln24
                Case 25
                    Return pln25
                Case 26
                    Return pln26
                Case 27
                    Return pln27
                Case 28
                    Return pln28
                Case 29
                    Return pln29
                Case 30
                    Return pln30
                Case 31
                    Return pln31
                Case 32
                    Return pln32
                Case 33
                    Return pln33
                Case 34
                    Return pln34
                Case 35
                    Return pln35
                Case 36
                    Return pln36
                Case 37
                    Return pln37
                Case 38
                    Return pln38
                Case 39
                    Return pln39
                Case 40
                    Return pln40
                Case 41
                    Return pln41
                Case 42
                    Return pln42
                Case 43
                    Return pln43
                Case 44
                    Return pln44
                Case 45
                    Return pln45
                Case 46
                    Return pln46
                Case 47
                    Return pln47
                Case 48
                    Return pln48
                Case 49
                    Return pln49
                Case 50
                    Return pln50
                Case 51
                    Return pln51
                Case 52
                    Return pln52
                Case 53
                    Return pln53
                Case 54
                    Return pln54
                Case 55
                    Return pln55
                Case 56
                    Return pln56
                Case 57
                    Return pln57
                Case 58
                    Return pln58
                Case 59
                    Return pln59
                Case 60
                    Return pln60
                Case 61
                    Return pln61
                Case 62
                    Return pln62
                Case 63
                    Return pln63
                Case Else
                    Return pln0
            End Select
        End Function

        Public Sub FromManagedData(ByRef fromData As NETPARA2) Implements Declare_UTILITY.IDeclareInterface(Of [NETPARA2]).FromManagedData
        End Sub

        ''' <summary>
        ''' Copies every field into toData. The loops run over toData's own array lengths, so toData
        ''' must already be initialized; if its arrays are still Nothing, the first loop throws. If
        ''' an array there were longer than the numbered fields, the extra elements would receive 0
        ''' (for pln, the value of pln0). If it were shorter, the remaining fields would not be
        ''' copied.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As NETPARA2) Implements Declare_UTILITY.IDeclareInterface(Of [NETPARA2]).ToManagedData
            ' toData is passed ByRef, so these assignments reach the caller's own NETPARA2
            ' variable rather than a copy.
            toData.flg = flg
            ' IID here supplies the byte that NETPARA2 names iid. Both fields sit at offset 1.
            toData.iid = IID
            toData.STYP = STYP
            toData.SFLG = SFLG
            ' GetLength(0) of a one-dimensional array is its element count. After Initialize that
            ' is 12 for GRP, so i runs from 0 to 11 and reads GRP0 to GRP11.
            For i As Integer = 0 To toData.GRP.GetLength(0) - 1
                toData.GRP(i) = GRP(i)
            Next
            ' The array elements are written into whatever SIG array toData holds. Any other
            ' NETPARA2 copy that shares that array sees the new bytes too.
            For i As Integer = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(i) = SIG(i)
            Next
            ' With the 16 elements set up by Initialize, ref0 to ref15 are copied, and ref(i)
            ' never reaches its fallback of 0.
            For i As Integer = 0 To toData.ref.GetLength(0) - 1
                toData.ref(i) = ref(i)
            Next
            ' The scalar fields between the array blocks are copied in the same order as their
            ' native offsets, which makes it easy to check the method against the field list.
            toData.X = X
            toData.Y = Y
            toData.TSYU = TSYU
            toData.MAXV = MAXV
            toData.PR_TN = PR_TN
            ' TAN has 8 elements after Initialize, so i runs from 0 to 7.
            For i As Integer = 0 To toData.TAN.GetLength(0) - 1
                toData.TAN(i) = TAN(i)
            Next
            toData.MINL = MINL
            toData.MAXL = MAXL
            toData.W_DC = W_DC
            toData.seq = seq
            ' SATR has 8 elements after Initialize, so i runs from 0 to 7.
            For i As Integer = 0 To toData.SATR.GetLength(0) - 1
                toData.SATR(i) = SATR(i)
            Next
            toData.clr = clr
            toData.PSWAPG = PSWAPG
            toData.SGRP2 = SGRP2
            ' DUMY has 13 elements after Initialize, so i runs from 0 to 12 and includes DUMY12.
            For i As Integer = 0 To toData.DUMY.GetLength(0) - 1
                toData.DUMY(i) = DUMY(i)
            Next
            ' pln has 64 elements after Initialize, so i runs from 0 to 63. Each call passes i
            ' through the Object parameter of pln.
            For i As Integer = 0 To toData.pln.GetLength(0) - 1
                toData.pln(i) = pln(i)
            Next
            ' vct is the last field, so the copy ends where the native record ends.
            toData.vct = vct
        End Sub
    End Structure
End Module
