' Holds one automatic-routing settings record in three shapes and copies values between them.
' AutoRoot is the in-memory form, with each name list held as a String array. AutoRoot_IO lays the
' same record out as separate fixed-width string fields, which the VB file functions handle.
' AutoRoot_Declare packs each name list into one contiguous byte block described by MarshalAs
' attributes. FromAccessData and ToAccessData move data between AutoRoot_IO and AutoRoot, and
' FromManagedData and ToManagedData move it between AutoRoot_Declare and AutoRoot. Every shape
' involved must have Initialize called before a copy, because the copy loops index arrays that
' start as Nothing.
Option Strict Off
Option Explicit On 

Imports System.Runtime.InteropServices

''' <summary>
''' The private constants below are either upper bounds, used by VBFixedArray and ReDim, or per-name
''' widths in bytes. Because they are private, only the structures in this module can size arrays
''' from them.
''' </summary>
Public Module AutoRoot_MODULE

    ''' <summary>
    ''' This is an upper bound, not a count, so each of the four signal and part name lists has 50
    ''' slots, 0 through 49. AutoRoot and AutoRoot_Declare size all four lists from this one value,
    ''' so changing it resizes all of them and changes the stored layout. AutoRoot_IO writes out
    ''' fields 0..49 by hand, and its Select Case accessors stop at 49, so that structure does not
    ''' follow this constant.
    ''' </summary>
    Private Const PrSgName_Size As Integer = 49
    ''' <summary>
    ''' This upper bound gives 80 root entries, 0 through 79, for the root names and for each of the
    ''' four parallel Short arrays. AutoRoot_IO spells out RootSgName0..RootSgName79 by hand and
    ''' does not follow this value.
    ''' </summary>
    Private Const RootSgName_Size As Integer = 79
    ''' <summary>
    ''' These are per-name byte widths used only to size AutoRoot_Declare's byte blocks, as (upper
    ''' bound + 1) * width. For example, (49 + 1) * 32 = 1600 bytes for the primary signal names.
    ''' The pack and unpack loops use the literals 32 and 16 for slot offsets, not these constants,
    ''' so the two must be kept equal by hand.
    ''' </summary>
    Private Const PrSgNameStr_Size As Integer = 32
    Private Const SpSgNameStr_Size As Integer = 32
    ''' <summary>
    ''' Part names are half as wide as signal names: (49 + 1) * 16 = 800 bytes per part-name block.
    ''' </summary>
    Private Const PrPtNameStr_Size As Integer = 16
    Private Const SpPtNameStr_Size As Integer = 16
    ''' <summary>
    ''' The root-name block comes to (79 + 1) * 32 = 2560 bytes.
    ''' </summary>
    Private Const RootSgNameStr_Size As Integer = 32
	
	' Automatic routing structure
	Structure AutoRoot
        Implements IFixedArrayInterface

        ''' <summary>
        ''' Carried through every conversion unchanged. Nothing in this module reads or checks it.
        ''' </summary>
        Dim Level As Short '              1 : Level Proccing (0 : (PL + Auto-PT), 1 : Auto-PT) -- obsolete
        ''' <summary>
        ''' This value is copied verbatim. Removing it would shift the byte offset of every later
        ''' field in the marshaled layout and in the file layout.
        ''' </summary>
        Dim Rsv1 As Short '              2 : Reserve
        ''' <summary>
        ''' The grids are 4-byte Integers, while the surrounding flags are 2-byte Shorts. The widths
        ''' matter because the field order and types here fix where each value sits in the stored
        ''' record.
        ''' </summary>
        Dim VGrid As Integer '           4 : Vertical Grid
        Dim PGrid As Integer '           4 : Parallel Grid
        Dim SgnPrt As Short '            2 : Signal Partition
        Dim ViaLimit As Short '          2 : Via drill limit
		
        ''' <summary>
        ''' The count is copied as a plain value. The copy loops always move all 50 name slots
        ''' whatever the count says, so slots past the count keep whatever they hold, which is
        ''' spaces right after Initialize.
        ''' </summary>
        Dim PrSgCnt As Short '           2 : Primary Signal
        ''' <summary>
        ''' VBFixedArray takes an upper bound (49, giving 0..49), while MarshalAs SizeConst takes an
        ''' element count, hence the + 1 to reach 50. Both must describe the same number of
        ''' elements.
        ''' </summary>
        <VBFixedArray(PrSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=PrSgName_Size + 1)> Dim PrSgName() As String '        64 : Each

        Dim SpSgCnt As Short '           2 : Secondary Signal
        ''' <summary>
        ''' The secondary signal list is sized from the primary constant, so it always has the same
        ''' 50 slots as PrSgName.
        ''' </summary>
        <VBFixedArray(PrSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=PrSgName_Size + 1)> Dim SpSgName() As String '        64 : Each

        Dim PrPtCnt As Short '           2 : Primary Part
        ''' <summary>
        ''' The part lists share the 50-slot bound with the signal lists. Only Initialize gives them
        ''' their narrower 16-character fill.
        ''' </summary>
        <VBFixedArray(PrSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=PrSgName_Size + 1)> Dim PrPtName() As String '        32 : Each

        Dim SpPtCnt As Short '           2 : Secondary Part
        <VBFixedArray(PrSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=PrSgName_Size + 1)> Dim SpPtName() As String '        32 : Each

        ''' <summary>
        ''' RootSetCnt is copied as a plain value. As with the other counts, the conversions still
        ''' move all 80 root slots.
        ''' </summary>
        Dim RootSetCnt As Short '        2 : Root Set
        ''' <summary>
        ''' RootSgName and the four Short arrays that follow share indices 0..79. Every conversion
        ''' copies them slot by slot in step, so entry i in one array lines up with entry i in the
        ''' others.
        ''' </summary>
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootSgName() As String '     2560 : Root Pattern Name
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootVLay() As Short '          2 : Vertical Layer
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootHLay() As Short '          2 : Horizontal Layer
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootVia() As Short '          2 : Via Enable
        ''' <summary>
        ''' The 0–3 meanings given in the trailing comment are not enforced anywhere in this module.
        ''' Any Short value passes through the conversions unchanged.
        ''' </summary>
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootPtnD() As Short '          2 : Miter of Pattern ('0 : 'Right, '1 : 'Left, '2 : 'Up, '3 : 'More Than 2 Dir)

        ''' <summary>
        ''' These trailing scalars come after all the arrays. Their position depends on every array
        ''' above keeping its declared size.
        ''' </summary>
        Dim Channel As Short '           2 : Channel
        Dim AutoGX As Integer '          4 : Routing X Grid
        Dim AutoGY As Integer '          4 : Routing Y Grid

        ''' <summary>
        ''' Must run before this record is used by any conversion. The conversions size their loops
        ''' from these arrays, and an uninitialized array is Nothing, which fails at GetLength.
        ''' ReDim without Preserve means a second call wipes all contents. The Short arrays come out
        ''' filled with zeros.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim PrSgName(PrSgName_Size)
            ReDim SpSgName(PrSgName_Size)
            ReDim PrPtName(PrSgName_Size)
            ReDim SpPtName(PrSgName_Size)
            ReDim RootSgName(RootSgName_Size)
            ReDim RootVLay(RootSgName_Size)
            ReDim RootHLay(RootSgName_Size)
            ReDim RootVia(RootSgName_Size)
            ReDim RootPtnD(RootSgName_Size)

            ' One pass fills all four 50-slot lists because they share bounds 0..49. Signal names
            ' get 32 spaces and part names get 16, matching the widths used by AutoRoot_IO and
            ' AutoRoot_Declare, so an untouched record converts to blanks rather than Nothing.
            For i As Integer = 0 To PrSgName_Size
                PrSgName(i) = Space(32)
                SpSgName(i) = Space(32)
                PrPtName(i) = Space(16)
                SpPtName(i) = Space(16)
            Next
            ' The root names need their own loop because they run to 79, not 49.
            For i As Integer = 0 To RootSgName_Size
                RootSgName(i) = Space(32)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' AutoRoot_IO is the flat shape used for record file access: each name is a separate
    ''' fixed-width string field instead of an array element. The private accessor pairs below map
    ''' an index i to field i. The four root Short arrays stay arrays, because VBFixedArray alone
    ''' describes them to the file functions.
    ''' </summary>
    Structure AutoRoot_IO
        Implements IFixedArrayFileIO(Of AutoRoot)

        ''' <summary>
        ''' The scalars and counts repeat AutoRoot's order. The declaration order here is the order
        ''' of the stored record, so moving a field changes the file format.
        ''' </summary>
        Dim Level As Short '              1 : Level Proccing (0 : (PL + Auto-PT), 1 : Auto-PT) -- obsolete
        Dim Rsv1 As Short '              2 : Reserve
        Dim VGrid As Integer '           4 : Vertical Grid
        Dim PGrid As Integer '           4 : Parallel Grid
        Dim SgnPrt As Short '            2 : Signal Partition
        Dim ViaLimit As Short '          2 : Via drill limit

        Dim PrSgCnt As Short '           2 : Primary Signal
        ''' <summary>
        ''' VBFixedString(32) tells the VB file functions to treat the field as 32 characters wide.
        ''' The .NET string itself is not cut or padded when it is assigned, only when it is
        ''' written.
        ''' </summary>
        <VBFixedString(32)> Dim PrSgName0 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName1 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName2 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName3 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName4 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName5 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName6 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName7 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName8 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName9 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName10 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName11 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName12 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName13 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName14 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName15 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName16 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName17 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName18 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName19 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName20 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName21 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName22 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName23 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName24 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName25 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName26 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName27 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName28 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName29 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName30 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName31 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName32 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName33 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName34 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName35 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName36 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName37 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName38 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName39 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName40 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName41 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName42 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName43 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName44 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName45 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName46 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName47 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName48 As String '        64 : Each
        <VBFixedString(32)> Dim PrSgName49 As String '        64 : Each

        ''' <summary>
        ''' The secondary signal names repeat the 50 × 32-character pattern directly after their
        ''' count.
        ''' </summary>
        Dim SpSgCnt As Short '           2 : Secondary Signal
        <VBFixedString(32)> Dim SpSgName0 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName1 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName2 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName3 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName4 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName5 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName6 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName7 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName8 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName9 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName10 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName11 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName12 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName13 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName14 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName15 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName16 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName17 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName18 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName19 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName20 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName21 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName22 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName23 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName24 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName25 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName26 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName27 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName28 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName29 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName30 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName31 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName32 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName33 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName34 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName35 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName36 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName37 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName38 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName39 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName40 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName41 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName42 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName43 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName44 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName45 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName46 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName47 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName48 As String '        64 : Each
        <VBFixedString(32)> Dim SpSgName49 As String '        64 : Each

        ''' <summary>
        ''' Part-name fields are VBFixedString(16), half the width of the signal-name fields. This
        ''' matches the 16 spaces AutoRoot.Initialize puts in each part slot.
        ''' </summary>
        Dim PrPtCnt As Short '           2 : Primary Part
        <VBFixedString(16)> Dim PrPtName0 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName1 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName2 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName3 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName4 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName5 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName6 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName7 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName8 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName9 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName10 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName11 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName12 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName13 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName14 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName15 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName16 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName17 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName18 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName19 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName20 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName21 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName22 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName23 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName24 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName25 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName26 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName27 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName28 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName29 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName30 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName31 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName32 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName33 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName34 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName35 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName36 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName37 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName38 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName39 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName40 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName41 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName42 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName43 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName44 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName45 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName46 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName47 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName48 As String '        32 : Each
        <VBFixedString(16)> Dim PrPtName49 As String '        32 : Each

        ''' <summary>
        ''' The secondary part names repeat the 50 × 16-character pattern directly after their
        ''' count.
        ''' </summary>
        Dim SpPtCnt As Short '           2 : Secondary Part
        <VBFixedString(16)> Dim SpPtName0 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName1 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName2 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName3 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName4 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName5 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName6 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName7 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName8 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName9 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName10 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName11 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName12 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName13 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName14 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName15 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName16 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName17 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName18 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName19 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName20 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName21 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName22 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName23 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName24 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName25 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName26 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName27 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName28 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName29 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName30 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName31 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName32 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName33 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName34 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName35 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName36 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName37 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName38 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName39 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName40 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName41 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName42 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName43 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName44 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName45 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName46 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName47 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName48 As String '        32 : Each
        <VBFixedString(16)> Dim SpPtName49 As String '        32 : Each

        ''' <summary>
        ''' The 80 root-name fields (0..79) are followed by the four Short arrays, which keep their
        ''' array form in this shape.
        ''' </summary>
        Dim RootSetCnt As Short '        2 : Root Set
        <VBFixedString(32)> Dim RootSgName0 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName1 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName2 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName3 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName4 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName5 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName6 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName7 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName8 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName9 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName10 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName11 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName12 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName13 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName14 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName15 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName16 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName17 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName18 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName19 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName20 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName21 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName22 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName23 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName24 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName25 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName26 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName27 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName28 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName29 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName30 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName31 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName32 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName33 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName34 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName35 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName36 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName37 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName38 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName39 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName40 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName41 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName42 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName43 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName44 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName45 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName46 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName47 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName48 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName49 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName50 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName51 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName52 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName53 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName54 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName55 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName56 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName57 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName58 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName59 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName60 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName61 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName62 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName63 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName64 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName65 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName66 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName67 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName68 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName69 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName70 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName71 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName72 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName73 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName74 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName75 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName76 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName77 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName78 As String '       64 : Root Pattern Name
        <VBFixedString(32)> Dim RootSgName79 As String '       64 : Root Pattern Name
        ''' <summary>
        ''' Only VBFixedArray is applied here, with no MarshalAs, giving 80 Shorts each (upper bound
        ''' 79). These arrays are Nothing until Initialize, unlike the string fields, which are
        ''' plain scalars.
        ''' </summary>
        <VBFixedArray(RootSgName_Size)> Dim RootVLay() As Short '          2 : Vertical Layer
        <VBFixedArray(RootSgName_Size)> Dim RootHLay() As Short '          2 : Horizontal Layer
        <VBFixedArray(RootSgName_Size)> Dim RootVia() As Short '          2 : Via Enable
        <VBFixedArray(RootSgName_Size)> Dim RootPtnD() As Short '          2 : Miter of Pattern ('0 : 'Right, '1 : 'Left, '2 : 'Up, '3 : 'More Than 2 Dir)

        Dim Channel As Short '           2 : Channel
        Dim AutoGX As Integer '          4 : Routing X Grid
        Dim AutoGY As Integer '          4 : Routing Y Grid

        ''' <summary>
        ''' Only the four Short arrays need allocating, because every name is a scalar field that
        ''' starts as Nothing. Call this before ToAccessData, whose Short loops run to this
        ''' structure's own array lengths, and before FromAccessData, which indexes these arrays.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim RootVLay(RootSgName_Size)
            ReDim RootHLay(RootSgName_Size)
            ReDim RootVia(RootSgName_Size)
            ReDim RootPtnD(RootSgName_Size)
        End Sub

        ''' <summary>
        ''' The getter maps 0..49 onto the matching field. Any other index, including a negative
        ''' one, returns an empty string rather than throwing. For example, index 50 yields "". A
        ''' field that was never assigned comes back as Nothing.
        ''' </summary>
        Private Function PrSgName(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return PrSgName0
                Case 1 : Return PrSgName1
                Case 2 : Return PrSgName2
                Case 3 : Return PrSgName3
                Case 4 : Return PrSgName4
                Case 5 : Return PrSgName5
                Case 6 : Return PrSgName6
                Case 7 : Return PrSgName7
                Case 8 : Return PrSgName8
                Case 9 : Return PrSgName9
                Case 10 : Return PrSgName10
                Case 11 : Return PrSgName11
                Case 12 : Return PrSgName12
                Case 13 : Return PrSgName13
                Case 14 : Return PrSgName14
                Case 15 : Return PrSgName15
                Case 16 : Return PrSgName16
                Case 17 : Return PrSgName17
                Case 18 : Return PrSgName18
                Case 19 : Return PrSgName19
                Case 20 : Return PrSgName20
                Case 21 : Return PrSgName21
                Case 22 : Return PrSgName22
                Case 23 : Return PrSgName23
                Case 24 : Return PrSgName24
                Case 25 : Return PrSgName25
                Case 26 : Return PrSgName26
                Case 27 : Return PrSgName27
                Case 28 : Return PrSgName28
                Case 29 : Return PrSgName29
                Case 30 : Return PrSgName30
                Case 31 : Return PrSgName31
                Case 32 : Return PrSgName32
                Case 33 : Return PrSgName33
                Case 34 : Return PrSgName34
                Case 35 : Return PrSgName35
                Case 36 : Return PrSgName36
                Case 37 : Return PrSgName37
                Case 38 : Return PrSgName38
                Case 39 : Return PrSgName39
                Case 40 : Return PrSgName40
                Case 41 : Return PrSgName41
                Case 42 : Return PrSgName42
                Case 43 : Return PrSgName43
                Case 44 : Return PrSgName44
                Case 45 : Return PrSgName45
                Case 46 : Return PrSgName46
                Case 47 : Return PrSgName47
                Case 48 : Return PrSgName48
                Case 49 : Return PrSgName49
                ' This is the out-of-range branch. It keeps FromAccessData from failing if the
                ' target array were longer than 50 slots.
                Case Else : Return ""
            End Select
        End Function
        ''' <summary>
        ''' Same mapping as PrSgName(index), for the secondary signal fields 0..49. Any other index
        ''' returns "".
        ''' </summary>
        Private Function SpSgName(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return SpSgName0
                Case 1 : Return SpSgName1
                Case 2 : Return SpSgName2
                Case 3 : Return SpSgName3
                Case 4 : Return SpSgName4
                Case 5 : Return SpSgName5
                Case 6 : Return SpSgName6
                Case 7 : Return SpSgName7
                Case 8 : Return SpSgName8
                Case 9 : Return SpSgName9
                Case 10 : Return SpSgName10
                Case 11 : Return SpSgName11
                Case 12 : Return SpSgName12
                Case 13 : Return SpSgName13
                Case 14 : Return SpSgName14
                Case 15 : Return SpSgName15
                Case 16 : Return SpSgName16
                Case 17 : Return SpSgName17
                Case 18 : Return SpSgName18
                Case 19 : Return SpSgName19
                Case 20 : Return SpSgName20
                Case 21 : Return SpSgName21
                Case 22 : Return SpSgName22
                Case 23 : Return SpSgName23
                Case 24 : Return SpSgName24
                Case 25 : Return SpSgName25
                Case 26 : Return SpSgName26
                Case 27 : Return SpSgName27
                Case 28 : Return SpSgName28
                Case 29 : Return SpSgName29
                Case 30 : Return SpSgName30
                Case 31 : Return SpSgName31
                Case 32 : Return SpSgName32
                Case 33 : Return SpSgName33
                Case 34 : Return SpSgName34
                Case 35 : Return SpSgName35
                Case 36 : Return SpSgName36
                Case 37 : Return SpSgName37
                Case 38 : Return SpSgName38
                Case 39 : Return SpSgName39
                Case 40 : Return SpSgName40
                Case 41 : Return SpSgName41
                Case 42 : Return SpSgName42
                Case 43 : Return SpSgName43
                Case 44 : Return SpSgName44
                Case 45 : Return SpSgName45
                Case 46 : Return SpSgName46
                Case 47 : Return SpSgName47
                Case 48 : Return SpSgName48
                Case 49 : Return SpSgName49
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Same mapping for the 16-character primary part fields 0..49. Any other index returns "".
        ''' </summary>
        Private Function PrPtName(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return PrPtName0
                Case 1 : Return PrPtName1
                Case 2 : Return PrPtName2
                Case 3 : Return PrPtName3
                Case 4 : Return PrPtName4
                Case 5 : Return PrPtName5
                Case 6 : Return PrPtName6
                Case 7 : Return PrPtName7
                Case 8 : Return PrPtName8
                Case 9 : Return PrPtName9
                Case 10 : Return PrPtName10
                Case 11 : Return PrPtName11
                Case 12 : Return PrPtName12
                Case 13 : Return PrPtName13
                Case 14 : Return PrPtName14
                Case 15 : Return PrPtName15
                Case 16 : Return PrPtName16
                Case 17 : Return PrPtName17
                Case 18 : Return PrPtName18
                Case 19 : Return PrPtName19
                Case 20 : Return PrPtName20
                Case 21 : Return PrPtName21
                Case 22 : Return PrPtName22
                Case 23 : Return PrPtName23
                Case 24 : Return PrPtName24
                Case 25 : Return PrPtName25
                Case 26 : Return PrPtName26
                Case 27 : Return PrPtName27
                Case 28 : Return PrPtName28
                Case 29 : Return PrPtName29
                Case 30 : Return PrPtName30
                Case 31 : Return PrPtName31
                Case 32 : Return PrPtName32
                Case 33 : Return PrPtName33
                Case 34 : Return PrPtName34
                Case 35 : Return PrPtName35
                Case 36 : Return PrPtName36
                Case 37 : Return PrPtName37
                Case 38 : Return PrPtName38
                Case 39 : Return PrPtName39
                Case 40 : Return PrPtName40
                Case 41 : Return PrPtName41
                Case 42 : Return PrPtName42
                Case 43 : Return PrPtName43
                Case 44 : Return PrPtName44
                Case 45 : Return PrPtName45
                Case 46 : Return PrPtName46
                Case 47 : Return PrPtName47
                Case 48 : Return PrPtName48
                Case 49 : Return PrPtName49
                Case Else : Return ""
            End Select
        End Function
        ''' <summary>
        ''' Same mapping for the 16-character secondary part fields 0..49. Any other index returns
        ''' "".
        ''' </summary>
        Private Function SpPtName(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return SpPtName0
                Case 1 : Return SpPtName1
                Case 2 : Return SpPtName2
                Case 3 : Return SpPtName3
                Case 4 : Return SpPtName4
                Case 5 : Return SpPtName5
                Case 6 : Return SpPtName6
                Case 7 : Return SpPtName7
                Case 8 : Return SpPtName8
                Case 9 : Return SpPtName9
                Case 10 : Return SpPtName10
                Case 11 : Return SpPtName11
                Case 12 : Return SpPtName12
                Case 13 : Return SpPtName13
                Case 14 : Return SpPtName14
                Case 15 : Return SpPtName15
                Case 16 : Return SpPtName16
                Case 17 : Return SpPtName17
                Case 18 : Return SpPtName18
                Case 19 : Return SpPtName19
                Case 20 : Return SpPtName20
                Case 21 : Return SpPtName21
                Case 22 : Return SpPtName22
                Case 23 : Return SpPtName23
                Case 24 : Return SpPtName24
                Case 25 : Return SpPtName25
                Case 26 : Return SpPtName26
                Case 27 : Return SpPtName27
                Case 28 : Return SpPtName28
                Case 29 : Return SpPtName29
                Case 30 : Return SpPtName30
                Case 31 : Return SpPtName31
                Case 32 : Return SpPtName32
                Case 33 : Return SpPtName33
                Case 34 : Return SpPtName34
                Case 35 : Return SpPtName35
                Case 36 : Return SpPtName36
                Case 37 : Return SpPtName37
                Case 38 : Return SpPtName38
                Case 39 : Return SpPtName39
                Case 40 : Return SpPtName40
                Case 41 : Return SpPtName41
                Case 42 : Return SpPtName42
                Case 43 : Return SpPtName43
                Case 44 : Return SpPtName44
                Case 45 : Return SpPtName45
                Case 46 : Return SpPtName46
                Case 47 : Return SpPtName47
                Case 48 : Return SpPtName48
                Case 49 : Return SpPtName49
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' This getter covers 80 root-name fields (0..79), so index 79 is valid here while index 50
        ''' and above would be empty in the four lists above. Any index outside 0..79 returns "".
        ''' </summary>
        Private Function RootSgName(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return RootSgName0
                Case 1 : Return RootSgName1
                Case 2 : Return RootSgName2
                Case 3 : Return RootSgName3
                Case 4 : Return RootSgName4
                Case 5 : Return RootSgName5
                Case 6 : Return RootSgName6
                Case 7 : Return RootSgName7
                Case 8 : Return RootSgName8
                Case 9 : Return RootSgName9
                Case 10 : Return RootSgName10
                Case 11 : Return RootSgName11
                Case 12 : Return RootSgName12
                Case 13 : Return RootSgName13
                Case 14 : Return RootSgName14
                Case 15 : Return RootSgName15
                Case 16 : Return RootSgName16
                Case 17 : Return RootSgName17
                Case 18 : Return RootSgName18
                Case 19 : Return RootSgName19
                Case 20 : Return RootSgName20
                Case 21 : Return RootSgName21
                Case 22 : Return RootSgName22
                Case 23 : Return RootSgName23
                Case 24 : Return RootSgName24
                Case 25 : Return RootSgName25
                Case 26 : Return RootSgName26
                Case 27 : Return RootSgName27
                Case 28 : Return RootSgName28
                Case 29 : Return RootSgName29
                Case 30 : Return RootSgName30
                Case 31 : Return RootSgName31
                Case 32 : Return RootSgName32
                Case 33 : Return RootSgName33
                Case 34 : Return RootSgName34
                Case 35 : Return RootSgName35
                Case 36 : Return RootSgName36
                Case 37 : Return RootSgName37
                Case 38 : Return RootSgName38
                Case 39 : Return RootSgName39
                Case 40 : Return RootSgName40
                Case 41 : Return RootSgName41
                Case 42 : Return RootSgName42
                Case 43 : Return RootSgName43
                Case 44 : Return RootSgName44
                Case 45 : Return RootSgName45
                Case 46 : Return RootSgName46
                Case 47 : Return RootSgName47
                Case 48 : Return RootSgName48
                Case 49 : Return RootSgName49
                Case 50 : Return RootSgName50
                Case 51 : Return RootSgName51
                Case 52 : Return RootSgName52
                Case 53 : Return RootSgName53
                Case 54 : Return RootSgName54
                Case 55 : Return RootSgName55
                Case 56 : Return RootSgName56
                Case 57 : Return RootSgName57
                Case 58 : Return RootSgName58
                Case 59 : Return RootSgName59
                Case 60 : Return RootSgName60
                Case 61 : Return RootSgName61
                Case 62 : Return RootSgName62
                Case 63 : Return RootSgName63
                Case 64 : Return RootSgName64
                Case 65 : Return RootSgName65
                Case 66 : Return RootSgName66
                Case 67 : Return RootSgName67
                Case 68 : Return RootSgName68
                Case 69 : Return RootSgName69
                Case 70 : Return RootSgName70
                Case 71 : Return RootSgName71
                Case 72 : Return RootSgName72
                Case 73 : Return RootSgName73
                Case 74 : Return RootSgName74
                Case 75 : Return RootSgName75
                Case 76 : Return RootSgName76
                Case 77 : Return RootSgName77
                Case 78 : Return RootSgName78
                Case 79 : Return RootSgName79
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' The setter overload shares the getter's name and is told apart by its two arguments. str
        ''' is declared ByRef but only read. An index outside 0..49 matches no Case and the value is
        ''' dropped silently; for example, index 50 changes nothing.
        ''' </summary>
        Private Sub PrSgName(ByVal index As Integer, ByRef str As String)
            Select Case index
                Case 0 : PrSgName0 = str
                Case 1 : PrSgName1 = str
                Case 2 : PrSgName2 = str
                Case 3 : PrSgName3 = str
                Case 4 : PrSgName4 = str
                Case 5 : PrSgName5 = str
                Case 6 : PrSgName6 = str
                Case 7 : PrSgName7 = str
                Case 8 : PrSgName8 = str
                Case 9 : PrSgName9 = str
                Case 10 : PrSgName10 = str
                Case 11 : PrSgName11 = str
                Case 12 : PrSgName12 = str
                Case 13 : PrSgName13 = str
                Case 14 : PrSgName14 = str
                Case 15 : PrSgName15 = str
                Case 16 : PrSgName16 = str
                Case 17 : PrSgName17 = str
                Case 18 : PrSgName18 = str
                Case 19 : PrSgName19 = str
                Case 20 : PrSgName20 = str
                Case 21 : PrSgName21 = str
                Case 22 : PrSgName22 = str
                Case 23 : PrSgName23 = str
                Case 24 : PrSgName24 = str
                Case 25 : PrSgName25 = str
                Case 26 : PrSgName26 = str
                Case 27 : PrSgName27 = str
                Case 28 : PrSgName28 = str
                Case 29 : PrSgName29 = str
                Case 30 : PrSgName30 = str
                Case 31 : PrSgName31 = str
                Case 32 : PrSgName32 = str
                Case 33 : PrSgName33 = str
                Case 34 : PrSgName34 = str
                Case 35 : PrSgName35 = str
                Case 36 : PrSgName36 = str
                Case 37 : PrSgName37 = str
                Case 38 : PrSgName38 = str
                Case 39 : PrSgName39 = str
                Case 40 : PrSgName40 = str
                Case 41 : PrSgName41 = str
                Case 42 : PrSgName42 = str
                Case 43 : PrSgName43 = str
                Case 44 : PrSgName44 = str
                Case 45 : PrSgName45 = str
                Case 46 : PrSgName46 = str
                Case 47 : PrSgName47 = str
                Case 48 : PrSgName48 = str
                Case 49 : PrSgName49 = str
            End Select
        End Sub
        ''' <summary>
        ''' Setter for the secondary signal fields 0..49. Any other index is ignored.
        ''' </summary>
        Private Sub SpSgName(ByVal index As Integer, ByRef str As String)
            Select Case index
                Case 0 : SpSgName0 = str
                Case 1 : SpSgName1 = str
                Case 2 : SpSgName2 = str
                Case 3 : SpSgName3 = str
                Case 4 : SpSgName4 = str
                Case 5 : SpSgName5 = str
                Case 6 : SpSgName6 = str
                Case 7 : SpSgName7 = str
                Case 8 : SpSgName8 = str
                Case 9 : SpSgName9 = str
                Case 10 : SpSgName10 = str
                Case 11 : SpSgName11 = str
                Case 12 : SpSgName12 = str
                Case 13 : SpSgName13 = str
                Case 14 : SpSgName14 = str
                Case 15 : SpSgName15 = str
                Case 16 : SpSgName16 = str
                Case 17 : SpSgName17 = str
                Case 18 : SpSgName18 = str
                Case 19 : SpSgName19 = str
                Case 20 : SpSgName20 = str
                Case 21 : SpSgName21 = str
                Case 22 : SpSgName22 = str
                Case 23 : SpSgName23 = str
                Case 24 : SpSgName24 = str
                Case 25 : SpSgName25 = str
                Case 26 : SpSgName26 = str
                Case 27 : SpSgName27 = str
                Case 28 : SpSgName28 = str
                Case 29 : SpSgName29 = str
                Case 30 : SpSgName30 = str
                Case 31 : SpSgName31 = str
                Case 32 : SpSgName32 = str
                Case 33 : SpSgName33 = str
                Case 34 : SpSgName34 = str
                Case 35 : SpSgName35 = str
                Case 36 : SpSgName36 = str
                Case 37 : SpSgName37 = str
                Case 38 : SpSgName38 = str
                Case 39 : SpSgName39 = str
                Case 40 : SpSgName40 = str
                Case 41 : SpSgName41 = str
                Case 42 : SpSgName42 = str
                Case 43 : SpSgName43 = str
                Case 44 : SpSgName44 = str
                Case 45 : SpSgName45 = str
                Case 46 : SpSgName46 = str
                Case 47 : SpSgName47 = str
                Case 48 : SpSgName48 = str
                Case 49 : SpSgName49 = str
            End Select
        End Sub

        ''' <summary>
        ''' Setter for the primary part fields 0..49. Any other index is ignored. No length check is
        ''' made, so the 16-character width applies only when the record is written.
        ''' </summary>
        Private Sub PrPtName(ByVal index As Integer, ByRef str As String)
            Select Case index
                Case 0 : PrPtName0 = str
                Case 1 : PrPtName1 = str
                Case 2 : PrPtName2 = str
                Case 3 : PrPtName3 = str
                Case 4 : PrPtName4 = str
                Case 5 : PrPtName5 = str
                Case 6 : PrPtName6 = str
                Case 7 : PrPtName7 = str
                Case 8 : PrPtName8 = str
                Case 9 : PrPtName9 = str
                Case 10 : PrPtName10 = str
                Case 11 : PrPtName11 = str
                Case 12 : PrPtName12 = str
                Case 13 : PrPtName13 = str
                Case 14 : PrPtName14 = str
                Case 15 : PrPtName15 = str
                Case 16 : PrPtName16 = str
                Case 17 : PrPtName17 = str
                Case 18 : PrPtName18 = str
                Case 19 : PrPtName19 = str
                Case 20 : PrPtName20 = str
                Case 21 : PrPtName21 = str
                Case 22 : PrPtName22 = str
                Case 23 : PrPtName23 = str
                Case 24 : PrPtName24 = str
                Case 25 : PrPtName25 = str
                Case 26 : PrPtName26 = str
                Case 27 : PrPtName27 = str
                Case 28 : PrPtName28 = str
                Case 29 : PrPtName29 = str
                Case 30 : PrPtName30 = str
                Case 31 : PrPtName31 = str
                Case 32 : PrPtName32 = str
                Case 33 : PrPtName33 = str
                Case 34 : PrPtName34 = str
                Case 35 : PrPtName35 = str
                Case 36 : PrPtName36 = str
                Case 37 : PrPtName37 = str
                Case 38 : PrPtName38 = str
                Case 39 : PrPtName39 = str
                Case 40 : PrPtName40 = str
                Case 41 : PrPtName41 = str
                Case 42 : PrPtName42 = str
                Case 43 : PrPtName43 = str
                Case 44 : PrPtName44 = str
                Case 45 : PrPtName45 = str
                Case 46 : PrPtName46 = str
                Case 47 : PrPtName47 = str
                Case 48 : PrPtName48 = str
                Case 49 : PrPtName49 = str
            End Select
        End Sub
        ''' <summary>
        ''' Setter for the secondary part fields 0..49. Any other index is ignored.
        ''' </summary>
        Private Sub SpPtName(ByVal index As Integer, ByRef str As String)
            Select Case index
                Case 0 : SpPtName0 = str
                Case 1 : SpPtName1 = str
                Case 2 : SpPtName2 = str
                Case 3 : SpPtName3 = str
                Case 4 : SpPtName4 = str
                Case 5 : SpPtName5 = str
                Case 6 : SpPtName6 = str
                Case 7 : SpPtName7 = str
                Case 8 : SpPtName8 = str
                Case 9 : SpPtName9 = str
                Case 10 : SpPtName10 = str
                Case 11 : SpPtName11 = str
                Case 12 : SpPtName12 = str
                Case 13 : SpPtName13 = str
                Case 14 : SpPtName14 = str
                Case 15 : SpPtName15 = str
                Case 16 : SpPtName16 = str
                Case 17 : SpPtName17 = str
                Case 18 : SpPtName18 = str
                Case 19 : SpPtName19 = str
                Case 20 : SpPtName20 = str
                Case 21 : SpPtName21 = str
                Case 22 : SpPtName22 = str
                Case 23 : SpPtName23 = str
                Case 24 : SpPtName24 = str
                Case 25 : SpPtName25 = str
                Case 26 : SpPtName26 = str
                Case 27 : SpPtName27 = str
                Case 28 : SpPtName28 = str
                Case 29 : SpPtName29 = str
                Case 30 : SpPtName30 = str
                Case 31 : SpPtName31 = str
                Case 32 : SpPtName32 = str
                Case 33 : SpPtName33 = str
                Case 34 : SpPtName34 = str
                Case 35 : SpPtName35 = str
                Case 36 : SpPtName36 = str
                Case 37 : SpPtName37 = str
                Case 38 : SpPtName38 = str
                Case 39 : SpPtName39 = str
                Case 40 : SpPtName40 = str
                Case 41 : SpPtName41 = str
                Case 42 : SpPtName42 = str
                Case 43 : SpPtName43 = str
                Case 44 : SpPtName44 = str
                Case 45 : SpPtName45 = str
                Case 46 : SpPtName46 = str
                Case 47 : SpPtName47 = str
                Case 48 : SpPtName48 = str
                Case 49 : SpPtName49 = str
            End Select
        End Sub

        ''' <summary>
        ''' Setter for the root-name fields 0..79. Any other index is ignored.
        ''' </summary>
        Private Sub RootSgName(ByVal index As Integer, ByRef str As String)
            Select Case index
                Case 0 : RootSgName0 = str
                Case 1 : RootSgName1 = str
                Case 2 : RootSgName2 = str
                Case 3 : RootSgName3 = str
                Case 4 : RootSgName4 = str
                Case 5 : RootSgName5 = str
                Case 6 : RootSgName6 = str
                Case 7 : RootSgName7 = str
                Case 8 : RootSgName8 = str
                Case 9 : RootSgName9 = str
                Case 10 : RootSgName10 = str
                Case 11 : RootSgName11 = str
                Case 12 : RootSgName12 = str
                Case 13 : RootSgName13 = str
                Case 14 : RootSgName14 = str
                Case 15 : RootSgName15 = str
                Case 16 : RootSgName16 = str
                Case 17 : RootSgName17 = str
                Case 18 : RootSgName18 = str
                Case 19 : RootSgName19 = str
                Case 20 : RootSgName20 = str
                Case 21 : RootSgName21 = str
                Case 22 : RootSgName22 = str
                Case 23 : RootSgName23 = str
                Case 24 : RootSgName24 = str
                Case 25 : RootSgName25 = str
                Case 26 : RootSgName26 = str
                Case 27 : RootSgName27 = str
                Case 28 : RootSgName28 = str
                Case 29 : RootSgName29 = str
                Case 30 : RootSgName30 = str
                Case 31 : RootSgName31 = str
                Case 32 : RootSgName32 = str
                Case 33 : RootSgName33 = str
                Case 34 : RootSgName34 = str
                Case 35 : RootSgName35 = str
                Case 36 : RootSgName36 = str
                Case 37 : RootSgName37 = str
                Case 38 : RootSgName38 = str
                Case 39 : RootSgName39 = str
                Case 40 : RootSgName40 = str
                Case 41 : RootSgName41 = str
                Case 42 : RootSgName42 = str
                Case 43 : RootSgName43 = str
                Case 44 : RootSgName44 = str
                Case 45 : RootSgName45 = str
                Case 46 : RootSgName46 = str
                Case 47 : RootSgName47 = str
                Case 48 : RootSgName48 = str
                Case 49 : RootSgName49 = str
                Case 50 : RootSgName50 = str
                Case 51 : RootSgName51 = str
                Case 52 : RootSgName52 = str
                Case 53 : RootSgName53 = str
                Case 54 : RootSgName54 = str
                Case 55 : RootSgName55 = str
                Case 56 : RootSgName56 = str
                Case 57 : RootSgName57 = str
                Case 58 : RootSgName58 = str
                Case 59 : RootSgName59 = str
                Case 60 : RootSgName60 = str
                Case 61 : RootSgName61 = str
                Case 62 : RootSgName62 = str
                Case 63 : RootSgName63 = str
                Case 64 : RootSgName64 = str
                Case 65 : RootSgName65 = str
                Case 66 : RootSgName66 = str
                Case 67 : RootSgName67 = str
                Case 68 : RootSgName68 = str
                Case 69 : RootSgName69 = str
                Case 70 : RootSgName70 = str
                Case 71 : RootSgName71 = str
                Case 72 : RootSgName72 = str
                Case 73 : RootSgName73 = str
                Case 74 : RootSgName74 = str
                Case 75 : RootSgName75 = str
                Case 76 : RootSgName76 = str
                Case 77 : RootSgName77 = str
                Case 78 : RootSgName78 = str
                Case 79 : RootSgName79 = str
            End Select
        End Sub

        ''' <summary>
        ''' Copies the file shape into the in-memory shape. toData must already be initialized,
        ''' because every loop takes its bound from toData's arrays; with AutoRoot.Initialize's 50-
        ''' and 80-slot arrays, every getter index falls inside its Case range. Each scalar is
        ''' independent, so their order here does not matter.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As AutoRoot) Implements IFixedArrayFileIO(Of AutoRoot).FromAccessData
            toData.Level = Level
            toData.Rsv1 = Rsv1
            toData.VGrid = VGrid
            toData.PGrid = PGrid
            toData.SgnPrt = SgnPrt
            toData.ViaLimit = ViaLimit

            toData.PrSgCnt = PrSgCnt
            ' The loop bound comes from the target. For a 50-slot array, GetLength(0) = 50, so i
            ' runs 0..49 and each slot calls the getter for the same-numbered field.
            For i As Integer = 0 To toData.PrSgName.GetLength(0) - 1
                toData.PrSgName(i) = PrSgName(i)
            Next
            toData.SpSgCnt = SpSgCnt
            For i As Integer = 0 To toData.SpSgName.GetLength(0) - 1
                toData.SpSgName(i) = SpSgName(i)
            Next
            toData.PrPtCnt = PrPtCnt
            For i As Integer = 0 To toData.PrPtName.GetLength(0) - 1
                toData.PrPtName(i) = PrPtName(i)
            Next
            toData.SpPtCnt = SpPtCnt
            For i As Integer = 0 To toData.SpPtName.GetLength(0) - 1
                toData.SpPtName(i) = SpPtName(i)
            Next

            toData.RootSetCnt = RootSetCnt
            ' The root names run 0..79 using the 80-slot RootSgName getter.
            For i As Integer = 0 To toData.RootSgName.GetLength(0) - 1
                toData.RootSgName(i) = RootSgName(i)
            Next
            ' This loop reads this structure's own RootVLay by index, so its array must be
            ' allocated by Initialize with at least as many slots as toData's. Otherwise the read
            ' fails on Nothing or runs past the end.
            For i As Integer = 0 To toData.RootVLay.GetLength(0) - 1
                toData.RootVLay(i) = RootVLay(i)
            Next
            For i As Integer = 0 To toData.RootHLay.GetLength(0) - 1
                toData.RootHLay(i) = RootHLay(i)
            Next
            For i As Integer = 0 To toData.RootVia.GetLength(0) - 1
                toData.RootVia(i) = RootVia(i)
            Next
            For i As Integer = 0 To toData.RootPtnD.GetLength(0) - 1
                toData.RootPtnD(i) = RootPtnD(i)
            Next
            ' The trailing scalars are copied last. Order is irrelevant here because nothing
            ' depends on them.
            toData.Channel = Channel
            toData.AutoGX = AutoGX
            toData.AutoGY = AutoGY
        End Sub

        ''' <summary>
        ''' Copies the in-memory shape into the file shape, the reverse of FromAccessData. The name
        ''' loops are bounded by fromData's arrays, while the Short loops are bounded by this
        ''' structure's arrays, so both sides must be initialized first.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As AutoRoot) Implements IFixedArrayFileIO(Of AutoRoot).ToAccessData
            Level = fromData.Level
            Rsv1 = fromData.Rsv1
            VGrid = fromData.VGrid
            PGrid = fromData.PGrid
            SgnPrt = fromData.SgnPrt
            ViaLimit = fromData.ViaLimit

            ' The count is copied independently of the loop below, which always walks every slot
            ' of fromData.PrSgName.
            PrSgCnt = fromData.PrSgCnt
            For i As Integer = 0 To fromData.PrSgName.GetLength(0) - 1
                ' Two arguments select the Sub overload, which stores the value in field i.
                ' Strings are stored as they are; padding or cutting to 32 characters is left to
                ' the file write.
                PrSgName(i, fromData.PrSgName(i))
            Next
            SpSgCnt = fromData.SpSgCnt
            For i As Integer = 0 To fromData.SpSgName.GetLength(0) - 1
                ' Fills SpSgName0..49 from fromData. Any slot beyond 49 would be discarded by the
                ' setter.
                SpSgName(i, fromData.SpSgName(i))
            Next
            PrPtCnt = fromData.PrPtCnt
            For i As Integer = 0 To fromData.PrPtName.GetLength(0) - 1
                ' Fills the 16-character primary part fields. A longer string is kept whole in
                ' memory until it is written.
                PrPtName(i, fromData.PrPtName(i))
            Next
            SpPtCnt = fromData.SpPtCnt
            For i As Integer = 0 To fromData.SpPtName.GetLength(0) - 1
                SpPtName(i, fromData.SpPtName(i))
            Next

            RootSetCnt = fromData.RootSetCnt
            For i As Integer = 0 To fromData.RootSgName.GetLength(0) - 1
                ' Fills RootSgName0..79. fromData must have the 80 slots that AutoRoot.Initialize
                ' allocates for every root entry to be written.
                RootSgName(i, fromData.RootSgName(i))
            Next
            ' The bound is this structure's own 80-slot array, so fromData.RootVLay must have at
            ' least 80 elements or the read runs past its end.
            For i As Integer = 0 To RootVLay.GetLength(0) - 1
                RootVLay(i) = fromData.RootVLay(i)
            Next
            For i As Integer = 0 To RootHLay.GetLength(0) - 1
                RootHLay(i) = fromData.RootHLay(i)
            Next
            For i As Integer = 0 To RootVia.GetLength(0) - 1
                RootVia(i) = fromData.RootVia(i)
            Next
            For i As Integer = 0 To RootPtnD.GetLength(0) - 1
                RootPtnD(i) = fromData.RootPtnD(i)
            Next
            Channel = fromData.Channel
            AutoGX = fromData.AutoGX
            AutoGY = fromData.AutoGY
        End Sub
    End Structure

    ''' <summary>
    ''' AutoRoot_Declare is the marshaling shape. Each name list is one flat byte array in which
    ''' slot i starts at byte i × width, and the Short arrays and scalars keep AutoRoot's order.
    ''' FromManagedData packs an AutoRoot into this layout and ToManagedData unpacks it, and both
    ''' require Initialize to have run here.
    ''' </summary>
    Structure AutoRoot_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of AutoRoot)
        Implements IFixedArrayInterface

        Dim Level As Short '              1 : Level Proccing (0 : (PL + Auto-PT), 1 : Auto-PT) -- obsolete
        Dim Rsv1 As Short '              2 : Reserve
        Dim VGrid As Integer '           4 : Vertical Grid
        Dim PGrid As Integer '           4 : Parallel Grid
        Dim SgnPrt As Short '            2 : Signal Partition
        Dim ViaLimit As Short '          2 : Via drill limit

        Dim PrSgCnt As Short '           2 : Primary Signal
        ''' <summary>
        ''' The upper bound is (49 + 1) * 32 - 1 = 1599, giving 1600 bytes, and SizeConst states the
        ''' same 1600 as a count. Slot i of the 50 names occupies bytes i*32 through i*32+31.
        ''' </summary>
        <VBFixedArray((PrSgName_Size + 1) * PrSgNameStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(PrSgName_Size + 1) * PrSgNameStr_Size)> Dim PrSgName() As Byte '     1600 : (32 * 50)

        Dim SpSgCnt As Short '           2 : Secondary Signal
        ''' <summary>
        ''' The secondary signal block is sized with the primary count but its own width constant:
        ''' 50 × 32 = 1600 bytes.
        ''' </summary>
        <VBFixedArray((PrSgName_Size + 1) * SpSgNameStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(PrSgName_Size + 1) * SpSgNameStr_Size)> Dim SpSgName() As Byte '     1600 : (32 * 50)

        Dim PrPtCnt As Short '           2 : Primary Part
        ''' <summary>
        ''' The primary part block is 50 × 16 = 800 bytes, so slot 49 ends at byte 799.
        ''' </summary>
        <VBFixedArray((PrSgName_Size + 1) * PrPtNameStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(PrSgName_Size + 1) * PrPtNameStr_Size)> Dim PrPtName() As Byte '      800 : (16 * 50)

        Dim SpPtCnt As Short '           2 : Secondary Part
        ''' <summary>
        ''' The secondary part block matches the primary one: 50 × 16 = 800 bytes.
        ''' </summary>
        <VBFixedArray((PrSgName_Size + 1) * SpPtNameStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(PrSgName_Size + 1) * SpPtNameStr_Size)> Dim SpPtName() As Byte '      800 : (16 * 50)

        Dim RootSetCnt As Short '        2 : Root Set
        ''' <summary>
        ''' The root-name block is 80 × 32 = 2560 bytes, so the last slot, 79, covers bytes
        ''' 2528..2559.
        ''' </summary>
        <VBFixedArray((RootSgName_Size + 1) * RootSgNameStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(RootSgName_Size + 1) * RootSgNameStr_Size)> Dim RootSgName() As Byte '     2560 : Root Pattern Name(80*32)
        ''' <summary>
        ''' The four Short arrays keep AutoRoot's 80-element form (upper bound 79, SizeConst 80), so
        ''' they copy element by element with no packing.
        ''' </summary>
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootVLay() As Short '          80 : Vertical Layer(80*2)
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootHLay() As Short '          80 : Horizontal Layer(80*2)
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootVia() As Short '          80 : Via Enable(80*2)
        <VBFixedArray(RootSgName_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RootSgName_Size + 1)> Dim RootPtnD() As Short '          80 : Miter of Pattern ('0 : 'Right, '1 : 'Left, '2 : 'Up, '3 : 'More Than 2 Dir)(80*2)

        Dim Channel As Short '           2 : Channel
        Dim AutoGX As Integer '          4 : Routing X Grid
        Dim AutoGY As Integer '          4 : Routing Y Grid

        ''' <summary>
        ''' Packs an AutoRoot into the byte layout. This structure must be initialized so the byte
        ''' blocks exist, and fromData must be initialized so its name arrays exist and have no more
        ''' than 50 or 80 slots. How each string becomes bytes, including encoding, padding and
        ''' truncation to the slot width, is decided by StringUtility.FromStringToBytesAtIndex.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As AutoRoot) Implements Declare_UTILITY.IDeclareInterface(Of AutoRoot).FromManagedData
            Level = fromData.Level
            Rsv1 = fromData.Rsv1
            VGrid = fromData.VGrid
            PGrid = fromData.PGrid
            SgnPrt = fromData.SgnPrt
            ViaLimit = fromData.ViaLimit

            PrSgCnt = fromData.PrSgCnt
            For i As Integer = 0 To fromData.PrSgName.GetLength(0) - 1
                ' Each name goes into a 32-byte window at offset i * 32; for example, i = 2 writes
                ' bytes 64..95. The literal 32 must stay equal to PrSgNameStr_Size or the windows
                ' drift from the block size.
                StringUtility.FromStringToBytesAtIndex(fromData.PrSgName(i), PrSgName, i * 32, 32)
            Next
            SpSgCnt = fromData.SpSgCnt
            For i As Integer = 0 To fromData.SpSgName.GetLength(0) - 1
                ' Same 32-byte windows in the secondary signal block. Slot 49 ends exactly at byte
                ' 1599.
                StringUtility.FromStringToBytesAtIndex(fromData.SpSgName(i), SpSgName, i * 32, 32)
            Next
            PrPtCnt = fromData.PrPtCnt
            For i As Integer = 0 To fromData.PrPtName.GetLength(0) - 1
                ' Part names use 16-byte windows. For example, i = 3 writes bytes 48..63, and slot
                ' 49 fills bytes 784..799, the last of the 800.
                StringUtility.FromStringToBytesAtIndex(fromData.PrPtName(i), PrPtName, i * 16, 16)
            Next
            SpPtCnt = fromData.SpPtCnt
            For i As Integer = 0 To fromData.SpPtName.GetLength(0) - 1
                ' Same 16-byte windows for the secondary part block.
                StringUtility.FromStringToBytesAtIndex(fromData.SpPtName(i), SpPtName, i * 16, 16)
            Next

            RootSetCnt = fromData.RootSetCnt
            For i As Integer = 0 To fromData.RootSgName.GetLength(0) - 1
                ' Root names use 32-byte windows across 80 slots. Slot 79 starts at 79 × 32 =
                ' 2528.
                StringUtility.FromStringToBytesAtIndex(fromData.RootSgName(i), RootSgName, i * 32, 32)
            Next
            ' The bound is this structure's own 80-element array, so fromData.RootVLay must hold
            ' at least 80 elements.
            For i As Integer = 0 To RootVLay.GetLength(0) - 1
                RootVLay(i) = fromData.RootVLay(i)
            Next
            For i As Integer = 0 To RootHLay.GetLength(0) - 1
                RootHLay(i) = fromData.RootHLay(i)
            Next
            For i As Integer = 0 To RootVia.GetLength(0) - 1
                RootVia(i) = fromData.RootVia(i)
            Next
            For i As Integer = 0 To RootPtnD.GetLength(0) - 1
                RootPtnD(i) = fromData.RootPtnD(i)
            Next
            Channel = fromData.Channel
            AutoGX = fromData.AutoGX
            AutoGY = fromData.AutoGY
        End Sub

        ''' <summary>
        ''' Unpacks the byte layout back into an AutoRoot, the reverse of FromManagedData. toData
        ''' must be initialized, because every loop takes its bound from toData's arrays. How bytes
        ''' become a string, and whether trailing padding or zeros are trimmed, is decided by
        ''' StringUtility.FromBytesToStringAtIndex.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As AutoRoot) Implements Declare_UTILITY.IDeclareInterface(Of AutoRoot).ToManagedData
            toData.Level = Level
            toData.Rsv1 = Rsv1
            toData.VGrid = VGrid
            toData.PGrid = PGrid
            toData.SgnPrt = SgnPrt
            toData.ViaLimit = ViaLimit

            toData.PrSgCnt = PrSgCnt
            For i As Integer = 0 To toData.PrSgName.GetLength(0) - 1
                ' Reads the 32-byte window at i * 32 for each of toData's 50 slots. A window that
                ' was never written still holds the zeros ReDim left there.
                toData.PrSgName(i) = StringUtility.FromBytesToStringAtIndex(PrSgName, i * 32, 32)
            Next
            toData.SpSgCnt = SpSgCnt
            For i As Integer = 0 To toData.SpSgName.GetLength(0) - 1
                ' Reads the secondary signal windows the same way, 32 bytes per slot.
                toData.SpSgName(i) = StringUtility.FromBytesToStringAtIndex(SpSgName, i * 32, 32)
            Next
            toData.PrPtCnt = PrPtCnt
            For i As Integer = 0 To toData.PrPtName.GetLength(0) - 1
                ' Part names are read from 16-byte windows. For example, slot 3 comes from bytes
                ' 48..63.
                toData.PrPtName(i) = StringUtility.FromBytesToStringAtIndex(PrPtName, i * 16, 16)
            Next
            toData.SpPtCnt = SpPtCnt
            For i As Integer = 0 To toData.SpPtName.GetLength(0) - 1
                ' Reads the secondary part windows the same way, 16 bytes per slot.
                toData.SpPtName(i) = StringUtility.FromBytesToStringAtIndex(SpPtName, i * 16, 16)
            Next

            toData.RootSetCnt = RootSetCnt
            For i As Integer = 0 To toData.RootSgName.GetLength(0) - 1
                ' Reads 80 root-name windows of 32 bytes. toData.RootSgName must have no more than
                ' 80 slots so that the last offset, 79 × 32, stays inside the 2560-byte block.
                toData.RootSgName(i) = StringUtility.FromBytesToStringAtIndex(RootSgName, i * 32, 32)
            Next
            ' The bound comes from toData here, whereas FromManagedData bounded the matching loop
            ' by this structure's array. Both sides therefore need their 80 elements.
            For i As Integer = 0 To toData.RootVLay.GetLength(0) - 1
                toData.RootVLay(i) = RootVLay(i)
            Next
            For i As Integer = 0 To toData.RootHLay.GetLength(0) - 1
                toData.RootHLay(i) = RootHLay(i)
            Next
            For i As Integer = 0 To toData.RootVia.GetLength(0) - 1
                toData.RootVia(i) = RootVia(i)
            Next
            For i As Integer = 0 To toData.RootPtnD.GetLength(0) - 1
                toData.RootPtnD(i) = RootPtnD(i)
            Next
            ' The trailing scalars copy directly, with no conversion.
            toData.Channel = Channel
            toData.AutoGX = AutoGX
            toData.AutoGY = AutoGY
        End Sub

        ''' <summary>
        ''' Allocates every array in this shape. ReDim zero-fills the byte blocks, so until
        ''' FromManagedData writes a slot, its bytes are all zero. Because ReDim is used without
        ''' Preserve, calling this again discards packed data.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim RootVLay(RootSgName_Size)
            ReDim RootHLay(RootSgName_Size)
            ReDim RootVia(RootSgName_Size)
            ReDim RootPtnD(RootSgName_Size)

            ' Each block size is (upper bound + 1) × width - 1 as an upper bound. For example, (49
            ' + 1) × 32 - 1 = 1599, giving 1600 bytes, which matches the VBFixedArray and
            ' SizeConst declared on the field.
            ReDim PrSgName((PrSgName_Size + 1) * PrSgNameStr_Size - 1)
            ReDim SpSgName((PrSgName_Size + 1) * SpSgNameStr_Size - 1)
            ReDim PrPtName((PrSgName_Size + 1) * PrPtNameStr_Size - 1)
            ReDim SpPtName((PrSgName_Size + 1) * SpPtNameStr_Size - 1)
            ' The root-name block is (79 + 1) × 32 - 1 = 2559, giving 2560 bytes, the largest
            ' block in this structure.
            ReDim RootSgName((RootSgName_Size + 1) * RootSgNameStr_Size - 1)
        End Sub
    End Structure

End Module
