' Defines one record in two layouts, a current one and an older one, and for each layout keeps
' three structures holding the same fields in different forms. The first is a working form that
' holds SIG as a string array. The second is a file form that splits SIG into 24 separately
' declared fixed-length strings. The third is a marshaling form that packs SIG into one 768-byte
' array. Each helper structure converts field by field in both directions:
' FromAccessData/ToAccessData for the _IO forms and FromManagedData/ToManagedData for the _Declare
' forms, while BETAPARA_OLD.VerUpData lifts an old record into the current layout. Every structure
' starts with its arrays set to Nothing, so Initialize must run on both sides before any Copy,
' conversion or upgrade touches them.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Public Module BETAPARA_MODULE
#Region "BETAPARA.vb"
#Region "BETAPARA"

    ''' <summary>
    ''' Width of each SIG entry, in characters in the string forms and in bytes in the packed forms;
    ''' 24 entries of 32 give the 768-byte SIG buffer of the _Declare structures.
    ''' </summary>
    Private Const SIGStr_Size As Integer = 32
    ''' <summary>
    ''' Used as an upper bound, not a count: VBFixedArray(255) gives indexes 0 to 255, which is 256
    ''' elements, so every MarshalAs SizeConst that pairs with it is written lay_Size + 1 to declare
    ''' the same 256.
    ''' </summary>
    Private Const lay_Size As Integer = 255
    ''' <summary>
    ''' Upper bound like lay_Size, so win holds 2 elements (indexes 0 and 1) and MarshalAs declares
    ''' win_Size + 1 = 2.
    ''' </summary>
    Private Const win_Size As Integer = 1
    ''' <summary>
    ''' Upper bound as well, so stk holds 2 elements and its copy loops run 0 To 1.
    ''' </summary>
    Private Const stk_Size As Integer = 1
    ''' <summary>
    ''' Serves two roles: the character length of pnm and the number of SIG entries (bound
    ''' pnmStr_Size - 1 = 23, so 24 entries). Changing it changes both at once, while the SIG0 to
    ''' SIG23 fields and the Case 0 to Case 23 branches of the SIG properties are written out for
    ''' exactly 24.
    ''' </summary>
    Private Const pnmStr_Size As Integer = 24

    ''' <summary>
    ''' Current record in its in-memory form: BETAPARA_IO and BETAPARA_Declare convert to and from
    ''' it, and BETAPARA_OLD.VerUpData produces it from an old record.
    ''' </summary>
    Public Structure BETAPARA
        Implements IFixedArrayInterface
        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        ''' <summary>
        ''' Each of the four lay_Size arrays has 256 elements; VBFixedArray and MarshalAs must keep
        ''' declaring the same count, or the file form and the marshaled form would disagree on
        ''' length.
        ''' </summary>
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim inh() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        Dim alg As Byte
        Dim rtk As Byte
        ''' <summary>
        ''' alg, rtk, padR and this field are four Bytes taking the same 4 bytes that the old layout
        ''' gives to its single Integer dmy, so lly and every later field sit at the same offset in
        ''' both layouts.
        ''' </summary>
        Dim padR As Byte
        Dim dmy As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lly() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lgp() As Single
        <VBFixedArray(win_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(win_Size + 1))> Dim win() As Single
        <VBFixedArray(stk_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(stk_Size + 1))> Dim stk() As Single
        Dim del As Single
        ''' <summary>
        ''' 24 strings (bound 23), each 32 characters after Initialize; the element count comes from
        ''' pnmStr_Size while the width comes from SIGStr_Size.
        ''' </summary>
        <VBFixedArray(pnmStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=pnmStr_Size)> Dim SIG() As String
        ''' <summary>
        ''' ByValTStr counts the terminating null in SizeConst, so 25 leaves room for the 24
        ''' characters that VBFixedString(pnmStr_Size) declares.
        ''' </summary>
        <VBFixedString(pnmStr_Size), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=(pnmStr_Size + 1))> Dim pnm As String
        ''' <summary>
        ''' 11 Integers, indexes 0 to 10; the literal 10 is repeated in Initialize, Copy and
        ''' VerUpData, so all of them must change together.
        ''' </summary>
        <VBFixedArray(10), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(10 + 1))> Dim Stack() As Integer
        ''' <summary>
        ''' Allocates every array at its fixed size, leaving the numeric arrays all zero, and fills
        ''' each SIG entry with 32 spaces and pnm with 24 spaces. A fresh record therefore holds
        ''' full-width blank strings rather than Nothing, which the later string copies rely on.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
            ReDim Me.SIG(pnmStr_Size - 1)
            For i As Integer = 0 To pnmStr_Size - 1
                Me.SIG(i) = Space(SIGStr_Size)
            Next i
            Me.pnm = Space(pnmStr_Size)
            ReDim Me.Stack(10)
        End Sub

        ''' <summary>
        ''' Copies element by element into the arrays Me already owns. Plain structure assignment
        ''' would copy only the array references, so both records would then share and mutate one
        ''' set of arrays. Both Me and copyData must have been initialized, and because the loops
        ''' use the constants as bounds, an array shorter than those bounds throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Sub Copy(ByRef copyData As BETAPARA)
            Me.flg = copyData.flg
            Me.ply = copyData.ply

            Me.sfg = copyData.sfg
            Me.cfg = copyData.cfg
            Me.flg = copyData.flg
            Me.dfg = copyData.dfg
            Me.cpn = copyData.cpn
            Me.oct_Renamed = copyData.oct_Renamed
            Me.afg = copyData.afg
            Me.oly = copyData.oly
            Me.ely = copyData.ely
            For i As Integer = 0 To lay_Size
                Me.inh(i) = copyData.inh(i)
            Next i
            For i As Integer = 0 To lay_Size
                Me.igp(i) = copyData.igp(i)
            Next i
            Me.bcd = copyData.bcd
            Me.SCD = copyData.SCD
            Me.alg = copyData.alg
            Me.rtk = copyData.rtk
            Me.padR = copyData.padR
            Me.dmy = copyData.dmy
            For i As Integer = 0 To lay_Size
                Me.lly(i) = copyData.lly(i)
            Next i
            For i As Integer = 0 To lay_Size
                Me.lgp(i) = copyData.lgp(i)
            Next i
            For i As Integer = 0 To win_Size
                Me.win(i) = copyData.win(i)
            Next i
            For i As Integer = 0 To stk_Size
                Me.stk(i) = copyData.stk(i)
            Next i
            Me.del = copyData.del
            ' Strings are immutable, so copying each reference is enough to give Me its own SIG
            ' values.
            For i As Integer = 0 To pnmStr_Size - 1
                Me.SIG(i) = copyData.SIG(i)
            Next i
            Me.pnm = copyData.pnm
            ' Literal bound 10 matches ReDim Me.Stack(10), so 11 slots are copied.
            For i As Integer = 0 To 10
                Me.Stack(i) = copyData.Stack(i)
            Next i
        End Sub

    End Structure

    ''' <summary>
    ''' File form of the current record: it carries only the VB fixed-size attributes that FileGet
    ''' and FilePut read, no MarshalAs on most fields, and each SIG entry is its own field so that
    ''' each can carry VBFixedString(32).
    ''' </summary>
    Public Structure BETAPARA_IO
        Implements IFixedArrayFileIO(Of BETAPARA)
        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        ''' <summary>
        ''' Same 256-element bound as BETAPARA, so the conversion loops can pair indexes one to one.
        ''' </summary>
        <VBFixedArray(lay_Size)> Dim inh() As Byte
        <VBFixedArray(lay_Size)> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        Dim alg As Byte
        Dim rtk As Byte
        Dim padR As Byte
        Dim dmy As Byte
        <VBFixedArray(lay_Size)> Dim lly() As Byte
        <VBFixedArray(lay_Size)> Dim lgp() As Single
        <VBFixedArray(win_Size)> Dim win() As Single
        <VBFixedArray(stk_Size)> Dim stk() As Single
        Dim del As Single
        ''' <summary>
        ''' SIG0 to SIG23 hold the 24 entries as separate 32-character fields; the conversions reach
        ''' them only through the private indexed SIG property below.
        ''' </summary>
        <VBFixedString(SIGStr_Size)> Dim SIG0 As String
        <VBFixedString(SIGStr_Size)> Dim SIG1 As String
        <VBFixedString(SIGStr_Size)> Dim SIG2 As String
        <VBFixedString(SIGStr_Size)> Dim SIG3 As String
        <VBFixedString(SIGStr_Size)> Dim SIG4 As String
        <VBFixedString(SIGStr_Size)> Dim SIG5 As String
        <VBFixedString(SIGStr_Size)> Dim SIG6 As String
        <VBFixedString(SIGStr_Size)> Dim SIG7 As String
        <VBFixedString(SIGStr_Size)> Dim SIG8 As String
        <VBFixedString(SIGStr_Size)> Dim SIG9 As String
        <VBFixedString(SIGStr_Size)> Dim SIG10 As String
        <VBFixedString(SIGStr_Size)> Dim SIG11 As String
        <VBFixedString(SIGStr_Size)> Dim SIG12 As String
        <VBFixedString(SIGStr_Size)> Dim SIG13 As String
        <VBFixedString(SIGStr_Size)> Dim SIG14 As String
        <VBFixedString(SIGStr_Size)> Dim SIG15 As String
        <VBFixedString(SIGStr_Size)> Dim SIG16 As String
        <VBFixedString(SIGStr_Size)> Dim SIG17 As String
        <VBFixedString(SIGStr_Size)> Dim SIG18 As String
        <VBFixedString(SIGStr_Size)> Dim SIG19 As String
        <VBFixedString(SIGStr_Size)> Dim SIG20 As String
        <VBFixedString(SIGStr_Size)> Dim SIG21 As String
        <VBFixedString(SIGStr_Size)> Dim SIG22 As String
        <VBFixedString(SIGStr_Size)> Dim SIG23 As String
        ''' <summary>
        ''' Declared at 24 characters, matching BETAPARA.pnm.
        ''' </summary>
        <VBFixedString(pnmStr_Size)> Dim pnm As String
        <VBFixedArray(10), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(10 + 1))> Dim Stack() As Integer
        ''' <summary>
        ''' Allocates the arrays only; SIG0 to SIG23 and pnm stay Nothing until ToAccessData assigns
        ''' them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
            ReDim Me.Stack(10)
        End Sub

        ''' <summary>
        ''' Gives the 24 separate fields an indexed view, so FromAccessData and ToAccessData can
        ''' loop over SIG exactly as they do over the array in BETAPARA.
        ''' </summary>
        Private Property SIG(ByVal index As Integer) As String
            Get
                ' Index n maps to field SIGn for 0 to 23; any other index returns an empty string
                ' instead of throwing.
                Select Case index
                    Case 0
                        Return Me.SIG0
                    Case 1
                        Return Me.SIG1
                    Case 2
                        Return Me.SIG2
                    Case 3
                        Return Me.SIG3
                    Case 4
                        Return Me.SIG4
                    Case 5
                        Return Me.SIG5
                    Case 6
                        Return Me.SIG6
                    Case 7
                        Return Me.SIG7
                    Case 8
                        Return Me.SIG8
                    Case 9
                        Return Me.SIG9
                    Case 10
                        Return Me.SIG10
                    Case 11
                        Return Me.SIG11
                    Case 12
                        Return Me.SIG12
                    Case 13
                        Return Me.SIG13
                    Case 14
                        Return Me.SIG14
                    Case 15
                        Return Me.SIG15
                    Case 16
                        Return Me.SIG16
                    Case 17
                        Return Me.SIG17
                    Case 18
                        Return Me.SIG18
                    Case 19
                        Return Me.SIG19
                    Case 20
                        Return Me.SIG20
                    Case 21
                        Return Me.SIG21
                    Case 22
                        Return Me.SIG22
                    Case 23
                        Return Me.SIG23
                    Case Else
                        Return ""
                End Select
            End Get
            Set(ByVal str As String)
                ' Assigning through a 32-character FixedLengthString space-pads or truncates the
                ' value, so "ABC" is stored as ABC followed by 29 spaces, and a 40-character value
                ' keeps only its first 32. With no Case Else, an index outside 0 to 23 discards
                ' the value silently.
                Dim fls As New VB6.FixedLengthString(SIGStr_Size)
                fls.Value = str
                Select Case index
                    Case 0
                        Me.SIG0 = fls.ToString()
                    Case 1
                        Me.SIG1 = fls.ToString()
                    Case 2
                        Me.SIG2 = fls.ToString()
                    Case 3
                        Me.SIG3 = fls.ToString()
                    Case 4
                        Me.SIG4 = fls.ToString()
                    Case 5
                        Me.SIG5 = fls.ToString()
                    Case 6
                        Me.SIG6 = fls.ToString()
                    Case 7
                        Me.SIG7 = fls.ToString()
                    Case 8
                        Me.SIG8 = fls.ToString()
                    Case 9
                        Me.SIG9 = fls.ToString()
                    Case 10
                        Me.SIG10 = fls.ToString()
                    Case 11
                        Me.SIG11 = fls.ToString()
                    Case 12
                        Me.SIG12 = fls.ToString()
                    Case 13
                        Me.SIG13 = fls.ToString()
                    Case 14
                        Me.SIG14 = fls.ToString()
                    Case 15
                        Me.SIG15 = fls.ToString()
                    Case 16
                        Me.SIG16 = fls.ToString()
                    Case 17
                        Me.SIG17 = fls.ToString()
                    Case 18
                        Me.SIG18 = fls.ToString()
                    Case 19
                        Me.SIG19 = fls.ToString()
                    Case 20
                        Me.SIG20 = fls.ToString()
                    Case 21
                        Me.SIG21 = fls.ToString()
                    Case 22
                        Me.SIG22 = fls.ToString()
                    Case 23
                        Me.SIG23 = fls.ToString()
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Moves the file form into a BETAPARA. Every loop takes its bound from toData's arrays, so
        ''' toData must be initialized, and each of Me's arrays must be at least that long. For an
        ''' initialized toData, the SIG loop runs 24 times and the Stack loop runs 11 times.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As Common.BETAPARA) Implements IFixedArrayFileIO(Of Common.BETAPARA).FromAccessData
            toData.flg = Me.flg
            toData.ply = Me.ply
            toData.sfg = Me.sfg
            toData.cfg = Me.cfg
            toData.dfg = Me.dfg
            toData.cpn = Me.cpn
            toData.oct_Renamed = Me.oct_Renamed
            toData.afg = Me.afg
            toData.oly = Me.oly
            toData.ely = Me.ely

            ' Bound 256 for an initialized toData, so indexes 0 to 255 are read from Me.inh.
            For i As Integer = 0 To toData.inh.GetLength(0) - 1
                toData.inh(i) = Me.inh(i)
            Next

            For i As Integer = 0 To toData.igp.GetLength(0) - 1
                toData.igp(i) = Me.igp(i)
            Next

            toData.bcd = Me.bcd
            toData.SCD = Me.SCD
            toData.alg = Me.alg
            toData.rtk = Me.rtk
            toData.padR = Me.padR
            toData.dmy = Me.dmy

            For i As Integer = 0 To toData.lly.GetLength(0) - 1
                toData.lly(i) = Me.lly(i)
            Next

            For i As Integer = 0 To toData.lgp.GetLength(0) - 1
                toData.lgp(i) = Me.lgp(i)
            Next

            For i As Integer = 0 To toData.win.GetLength(0) - 1
                toData.win(i) = Me.win(i)
            Next

            For i As Integer = 0 To toData.stk.GetLength(0) - 1
                toData.stk(i) = Me.stk(i)
            Next

            toData.del = Me.del

            ' Reads through the SIG property, so entry i comes from field SIGi as stored, already
            ' fixed at 32 characters if ToAccessData wrote it.
            For i As Integer = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(i) = Me.SIG(i)
            Next

            ' pnm is copied as it stands, with no width adjustment in this direction.
            toData.pnm = Me.pnm

            For i As Integer = 0 To toData.Stack.GetLength(0) - 1
                toData.Stack(i) = Me.Stack(i)
            Next
        End Sub

        ''' <summary>
        ''' Moves a BETAPARA into the file form. The inh and igp loops are bounded by Me's arrays
        ''' and the rest by fromData's, so both structures must be initialized before the call.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As Common.BETAPARA) Implements IFixedArrayFileIO(Of Common.BETAPARA).ToAccessData
            Me.flg = fromData.flg
            Me.ply = fromData.ply
            Me.sfg = fromData.sfg
            Me.cfg = fromData.cfg
            Me.dfg = fromData.dfg
            Me.cpn = fromData.cpn
            Me.oct_Renamed = fromData.oct_Renamed
            Me.afg = fromData.afg
            Me.oly = fromData.oly
            Me.ely = fromData.ely

            ' Bound comes from Me.inh, which is 256 only after Me.Initialize; before that Me.inh
            ' is Nothing and GetLength throws.
            For i As Integer = 0 To Me.inh.GetLength(0) - 1
                Me.inh(i) = fromData.inh(i)
            Next i

            For i As Integer = 0 To Me.igp.GetLength(0) - 1
                Me.igp(i) = fromData.igp(i)
            Next i

            Me.bcd = fromData.bcd
            Me.SCD = fromData.SCD
            Me.alg = fromData.alg
            Me.rtk = fromData.rtk
            Me.padR = fromData.padR
            Me.dmy = fromData.dmy

            For i As Integer = 0 To fromData.lly.GetLength(0) - 1
                Me.lly(i) = fromData.lly(i)
            Next i

            For i As Integer = 0 To fromData.lgp.GetLength(0) - 1
                Me.lgp(i) = fromData.lgp(i)
            Next i

            For i As Integer = 0 To fromData.win.GetLength(0) - 1
                Me.win(i) = fromData.win(i)
            Next i

            For i As Integer = 0 To fromData.stk.GetLength(0) - 1
                Me.stk(i) = fromData.stk(i)
            Next i

            Me.del = fromData.del

            For i As Integer = 0 To fromData.SIG.GetLength(0) - 1
                ' Writing through the SIG setter fixes each entry at 32 characters before it lands
                ' in SIGi; with 24 entries in fromData.SIG, all of SIG0 to SIG23 are set.
                Me.SIG(i) = fromData.SIG(i)
            Next

            ' Unlike SIG, pnm is assigned as is, with no padding or truncation in this method.
            Me.pnm = fromData.pnm

            For i As Integer = 0 To fromData.Stack.GetLength(0) - 1
                ' fromData.Stack has 11 slots after Initialize, matching Me.Stack allocated by
                ' this structure's Initialize.
                Me.Stack(i) = fromData.Stack(i)
            Next i
        End Sub
    End Structure

    ''' <summary>
    ''' Current record laid out for marshaling: every array carries MarshalAs ByValArray with an
    ''' explicit size, and the 24 SIG strings are flattened into one byte buffer so the block has a
    ''' fixed byte length.
    ''' </summary>
    Public Structure BETAPARA_Declare
        Implements IDeclareInterface(Of BETAPARA), IFixedArrayInterface

        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim inh() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        Dim alg As Byte
        Dim rtk As Byte
        Dim padR As Byte
        Dim dmy As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lly() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lgp() As Single
        <VBFixedArray(win_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(win_Size + 1))> Dim win() As Single
        <VBFixedArray(stk_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(stk_Size + 1))> Dim stk() As Single
        Dim del As Single
        ''' <summary>
        ''' 24 × 32 = 768 bytes (bound 767); entry i occupies bytes i*32 to i*32+31, so entry 2
        ''' covers 64 to 95.
        ''' </summary>
        <VBFixedArray(pnmStr_Size * SIGStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(pnmStr_Size * SIGStr_Size))> Dim SIG() As Byte
        ''' <summary>
        ''' Carries only VBFixedString, with no MarshalAs, unlike pnm in BETAPARA.
        ''' </summary>
        <VBFixedString(pnmStr_Size)> Dim pnm As String
        <VBFixedArray(10), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(10 + 1))> Dim Stack() As Integer
        ''' <summary>
        ''' Allocates all arrays, including the 768-byte SIG buffer; pnm is left Nothing until
        ''' FromManagedData assigns it.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
            ReDim Me.SIG(pnmStr_Size * SIGStr_Size - 1)
            ReDim Me.Stack(10)
        End Sub

        ''' <summary>
        ''' Fills this marshaling form from a BETAPARA. inh and igp are bounded by Me's arrays and
        ''' the others by fromData's, so both must be initialized; each SIG string is written into
        ''' its own 32-byte block of the buffer.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As BETAPARA) Implements IDeclareInterface(Of BETAPARA).FromManagedData
            Me.flg = fromData.flg
            Me.ply = fromData.ply
            Me.sfg = fromData.sfg
            Me.cfg = fromData.cfg
            Me.dfg = fromData.dfg
            Me.cpn = fromData.cpn
            Me.oct_Renamed = fromData.oct_Renamed
            Me.afg = fromData.afg
            Me.oly = fromData.oly
            Me.ely = fromData.ely

            For i As Integer = 0 To Me.inh.GetLength(0) - 1
                Me.inh(i) = fromData.inh(i)
            Next i

            For i As Integer = 0 To Me.igp.GetLength(0) - 1
                Me.igp(i) = fromData.igp(i)
            Next i

            Me.bcd = fromData.bcd
            Me.SCD = fromData.SCD
            Me.alg = fromData.alg
            Me.rtk = fromData.rtk
            Me.padR = fromData.padR
            Me.dmy = fromData.dmy

            For i As Integer = 0 To fromData.lly.GetLength(0) - 1
                Me.lly(i) = fromData.lly(i)
            Next i

            For i As Integer = 0 To fromData.lgp.GetLength(0) - 1
                Me.lgp(i) = fromData.lgp(i)
            Next i

            For i As Integer = 0 To fromData.win.GetLength(0) - 1
                Me.win(i) = fromData.win(i)
            Next i

            For i As Integer = 0 To fromData.stk.GetLength(0) - 1
                Me.stk(i) = fromData.stk(i)
            Next i

            Me.del = fromData.del

            For i As Integer = 0 To fromData.SIG.GetLength(0) - 1
                ' Passes offset i * 32 and length 32, so entry 0 starts at byte 0 and entry 23 at
                ' byte 736, ending on byte 767, the last byte of the buffer.
                StringUtility.FromStringToBytesAtIndex(fromData.SIG(i), Me.SIG, i * SIGStr_Size, SIGStr_Size)
            Next

            ' Assigned directly; the string is not fitted to 24 characters here.
            Me.pnm = fromData.pnm

            For i As Integer = 0 To fromData.Stack.GetLength(0) - 1
                Me.Stack(i) = fromData.Stack(i)
            Next i
        End Sub

        ''' <summary>
        ''' Rebuilds a BETAPARA from this form, with every loop bounded by toData's arrays, so
        ''' toData must be initialized and SIG must have its 24 slots.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As BETAPARA) Implements IDeclareInterface(Of BETAPARA).ToManagedData
            toData.flg = Me.flg
            toData.ply = Me.ply
            toData.sfg = Me.sfg
            toData.cfg = Me.cfg
            toData.dfg = Me.dfg
            toData.cpn = Me.cpn
            toData.oct_Renamed = Me.oct_Renamed
            toData.afg = Me.afg
            toData.oly = Me.oly
            toData.ely = Me.ely

            For i As Integer = 0 To toData.inh.GetLength(0) - 1
                toData.inh(i) = Me.inh(i)
            Next i

            For i As Integer = 0 To toData.igp.GetLength(0) - 1
                toData.igp(i) = Me.igp(i)
            Next i

            toData.bcd = Me.bcd
            toData.SCD = Me.SCD
            toData.alg = Me.alg
            toData.rtk = Me.rtk
            toData.padR = Me.padR
            toData.dmy = Me.dmy

            For i As Integer = 0 To toData.lly.GetLength(0) - 1
                toData.lly(i) = Me.lly(i)
            Next i

            For i As Integer = 0 To toData.lgp.GetLength(0) - 1
                toData.lgp(i) = Me.lgp(i)
            Next i

            For i As Integer = 0 To toData.win.GetLength(0) - 1
                toData.win(i) = Me.win(i)
            Next i

            For i As Integer = 0 To toData.stk.GetLength(0) - 1
                toData.stk(i) = Me.stk(i)
            Next i

            toData.del = Me.del

            For i As Integer = 0 To toData.SIG.GetLength(0) - 1
                ' Reads the 32-byte block at offset i * 32 back into entry i, mirroring the
                ' offsets FromManagedData wrote, so for example i = 5 reads bytes 160 to 191.
                toData.SIG(i) = StringUtility.FromBytesToStringAtIndex(Me.SIG, i * SIGStr_Size, SIGStr_Size)
            Next

            toData.pnm = Me.pnm

            For i As Integer = 0 To toData.Stack.GetLength(0) - 1
                toData.Stack(i) = Me.Stack(i)
            Next i
        End Sub
    End Structure

#End Region
#End Region

#Region "OLDViewerData.vb"

    ''' <summary>
    ''' Older layout of the record: one Integer dmy stands where the current layout has alg, rtk,
    ''' padR and dmy, and there is no Stack. VerUpData converts it into a current BETAPARA.
    ''' </summary>
    Public Structure BETAPARA_OLD
        Implements IFixedArrayInterface, IFixedOldArrayInterface(Of BETAPARA)

        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim inh() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        ''' <summary>
        ''' One 4-byte Integer, the same width as the four Byte fields that follow SCD in BETAPARA.
        ''' </summary>
        Dim dmy As Integer
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lly() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lgp() As Single
        <VBFixedArray(win_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(win_Size + 1))> Dim win() As Single
        <VBFixedArray(stk_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(stk_Size + 1))> Dim stk() As Single
        Dim del As Single
        <VBFixedArray(pnmStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=pnmStr_Size)> Dim SIG() As String
        <VBFixedString(pnmStr_Size), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=(pnmStr_Size + 1))> Dim pnm As String

        ''' <summary>
        ''' Same allocation and blank-filling as BETAPARA.Initialize (32 spaces per SIG entry, 24
        ''' for pnm), minus Stack, which this layout lacks.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
            ReDim Me.SIG(pnmStr_Size - 1)
            For i As Integer = 0 To pnmStr_Size - 1
                Me.SIG(i) = Space(SIGStr_Size)
            Next i
            Me.pnm = Space(pnmStr_Size)
        End Sub
        Public Sub Initialize1() Implements IFixedOldArrayInterface(Of BETAPARA).Initialize
        End Sub

        Public Sub VerDownData(ByVal Data As BETAPARA) Implements IFixedOldArrayInterface(Of BETAPARA).VerDownData

        End Sub

        ''' <summary>
        ''' Builds a new current record from this old one. Me must be initialized, because every
        ''' array is read by index up to the constant bounds.
        ''' </summary>
        Public Function VerUpData() As BETAPARA Implements IFixedOldArrayInterface(Of BETAPARA).VerUpData
            Dim ret As New BETAPARA
            ' A new BETAPARA has Nothing for every array, so without this call the first index
            ' assignment below would throw NullReferenceException.
            ret.Initialize()

            ret.flg = Me.flg
            ret.ply = Me.ply

            ret.sfg = Me.sfg
            ret.cfg = Me.cfg
            ret.dfg = Me.dfg
            ret.cpn = Me.cpn
            ret.oct_Renamed = Me.oct_Renamed
            ret.afg = Me.afg
            ret.oly = Me.oly
            ret.ely = Me.ely
            ' One loop serves all four arrays because inh, igp, lly and lgp share the bound
            ' lay_Size, 256 elements each.
            For i As Integer = 0 To lay_Size
                ret.inh(i) = Me.inh(i)
                ret.igp(i) = Me.igp(i)
                ret.lly(i) = Me.lly(i)
                ret.lgp(i) = Me.lgp(i)
            Next i
            ret.bcd = Me.bcd
            ret.SCD = Me.SCD
            ' The four byte fields have no old counterpart and start at 0, and the old Integer dmy
            ' is not carried over: an old record with dmy = 5 still yields alg, rtk, padR and dmy
            ' all 0.
            ret.alg = 0
            ret.rtk = 0
            ret.padR = 0
            ret.dmy = 0
            For i As Integer = 0 To win_Size
                ret.win(i) = Me.win(i)
            Next i
            For i As Integer = 0 To stk_Size
                ret.stk(i) = Me.stk(i)
            Next i
            ret.del = Me.del
            ' Copies 24 references; the old strings already carry whatever width they were stored
            ' with.
            For i As Integer = 0 To pnmStr_Size - 1
                ret.SIG(i) = Me.SIG(i)
            Next i
            ret.pnm = Me.pnm
            ' Stack is absent from the old layout, so every one of its 11 slots is set to -1
            ' rather than left at the 0 that Initialize gave it.
            For i As Integer = 0 To 10
                ret.Stack(i) = -1
            Next i

            Return ret
        End Function
    End Structure

    ''' <summary>
    ''' File form of the old layout, built like BETAPARA_IO but with Integer dmy and no Stack; it
    ''' converts to and from BETAPARA_OLD.
    ''' </summary>
    Public Structure BETAPARA_OLD_IO
        Implements IFixedArrayFileIO(Of BETAPARA_OLD)
        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        <VBFixedArray(lay_Size)> Dim inh() As Byte
        <VBFixedArray(lay_Size)> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        ''' <summary>
        ''' 4-byte Integer, matching BETAPARA_OLD.dmy.
        ''' </summary>
        Dim dmy As Integer
        <VBFixedArray(lay_Size)> Dim lly() As Byte
        <VBFixedArray(lay_Size)> Dim lgp() As Single
        <VBFixedArray(win_Size)> Dim win() As Single
        <VBFixedArray(stk_Size)> Dim stk() As Single
        Dim del As Single
        ''' <summary>
        ''' Separate 32-character fields for the 24 old SIG entries, reached only through the SIG
        ''' property below.
        ''' </summary>
        <VBFixedString(SIGStr_Size)> Dim SIG0 As String
        <VBFixedString(SIGStr_Size)> Dim SIG1 As String
        <VBFixedString(SIGStr_Size)> Dim SIG2 As String
        <VBFixedString(SIGStr_Size)> Dim SIG3 As String
        <VBFixedString(SIGStr_Size)> Dim SIG4 As String
        <VBFixedString(SIGStr_Size)> Dim SIG5 As String
        <VBFixedString(SIGStr_Size)> Dim SIG6 As String
        <VBFixedString(SIGStr_Size)> Dim SIG7 As String
        <VBFixedString(SIGStr_Size)> Dim SIG8 As String
        <VBFixedString(SIGStr_Size)> Dim SIG9 As String
        <VBFixedString(SIGStr_Size)> Dim SIG10 As String
        <VBFixedString(SIGStr_Size)> Dim SIG11 As String
        <VBFixedString(SIGStr_Size)> Dim SIG12 As String
        <VBFixedString(SIGStr_Size)> Dim SIG13 As String
        <VBFixedString(SIGStr_Size)> Dim SIG14 As String
        <VBFixedString(SIGStr_Size)> Dim SIG15 As String
        <VBFixedString(SIGStr_Size)> Dim SIG16 As String
        <VBFixedString(SIGStr_Size)> Dim SIG17 As String
        <VBFixedString(SIGStr_Size)> Dim SIG18 As String
        <VBFixedString(SIGStr_Size)> Dim SIG19 As String
        <VBFixedString(SIGStr_Size)> Dim SIG20 As String
        <VBFixedString(SIGStr_Size)> Dim SIG21 As String
        <VBFixedString(SIGStr_Size)> Dim SIG22 As String
        <VBFixedString(SIGStr_Size)> Dim SIG23 As String
        <VBFixedString(pnmStr_Size)> Dim pnm As String

        ''' <summary>
        ''' Allocates the six numeric arrays only; SIG0 to SIG23 and pnm stay Nothing until
        ''' ToAccessData assigns them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
        End Sub

        ''' <summary>
        ''' Same index-to-field mapping as BETAPARA_IO.SIG: 0 to 23 select SIG0 to SIG23, any other
        ''' index reads as an empty string.
        ''' </summary>
        Private Property SIG(ByVal index As Integer) As String
            Get
                Select Case index
                    Case 0
                        Return Me.SIG0
                    Case 1
                        Return Me.SIG1
                    Case 2
                        Return Me.SIG2
                    Case 3
                        Return Me.SIG3
                    Case 4
                        Return Me.SIG4
                    Case 5
                        Return Me.SIG5
                    Case 6
                        Return Me.SIG6
                    Case 7
                        Return Me.SIG7
                    Case 8
                        Return Me.SIG8
                    Case 9
                        Return Me.SIG9
                    Case 10
                        Return Me.SIG10
                    Case 11
                        Return Me.SIG11
                    Case 12
                        Return Me.SIG12
                    Case 13
                        Return Me.SIG13
                    Case 14
                        Return Me.SIG14
                    Case 15
                        Return Me.SIG15
                    Case 16
                        Return Me.SIG16
                    Case 17
                        Return Me.SIG17
                    Case 18
                        Return Me.SIG18
                    Case 19
                        Return Me.SIG19
                    Case 20
                        Return Me.SIG20
                    Case 21
                        Return Me.SIG21
                    Case 22
                        Return Me.SIG22
                    Case 23
                        Return Me.SIG23
                    Case Else
                        Return ""
                End Select
            End Get
            Set(ByVal str As String)
                ' Pads or truncates each value to 32 characters, as in BETAPARA_IO; a write to an
                ' index outside 0 to 23 is dropped.
                Dim fls As New VB6.FixedLengthString(SIGStr_Size)
                fls.Value = str
                Select Case index
                    Case 0
                        Me.SIG0 = fls.ToString()
                    Case 1
                        Me.SIG1 = fls.ToString()
                    Case 2
                        Me.SIG2 = fls.ToString()
                    Case 3
                        Me.SIG3 = fls.ToString()
                    Case 4
                        Me.SIG4 = fls.ToString()
                    Case 5
                        Me.SIG5 = fls.ToString()
                    Case 6
                        Me.SIG6 = fls.ToString()
                    Case 7
                        Me.SIG7 = fls.ToString()
                    Case 8
                        Me.SIG8 = fls.ToString()
                    Case 9
                        Me.SIG9 = fls.ToString()
                    Case 10
                        Me.SIG10 = fls.ToString()
                    Case 11
                        Me.SIG11 = fls.ToString()
                    Case 12
                        Me.SIG12 = fls.ToString()
                    Case 13
                        Me.SIG13 = fls.ToString()
                    Case 14
                        Me.SIG14 = fls.ToString()
                    Case 15
                        Me.SIG15 = fls.ToString()
                    Case 16
                        Me.SIG16 = fls.ToString()
                    Case 17
                        Me.SIG17 = fls.ToString()
                    Case 18
                        Me.SIG18 = fls.ToString()
                    Case 19
                        Me.SIG19 = fls.ToString()
                    Case 20
                        Me.SIG20 = fls.ToString()
                    Case 21
                        Me.SIG21 = fls.ToString()
                    Case 22
                        Me.SIG22 = fls.ToString()
                    Case 23
                        Me.SIG23 = fls.ToString()
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Moves the old file form into a BETAPARA_OLD, with every loop bounded by toData's arrays,
        ''' so toData must be initialized first; there is no Stack to copy in this layout.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As BETAPARA_OLD) Implements IFixedArrayFileIO(Of BETAPARA_OLD).FromAccessData
            toData.flg = Me.flg
            toData.ply = Me.ply
            toData.sfg = Me.sfg
            toData.cfg = Me.cfg
            toData.dfg = Me.dfg
            toData.cpn = Me.cpn
            toData.oct_Renamed = Me.oct_Renamed
            toData.afg = Me.afg
            toData.oly = Me.oly
            toData.ely = Me.ely

            For i As Integer = 0 To toData.inh.GetLength(0) - 1
                toData.inh(i) = Me.inh(i)
            Next

            For i As Integer = 0 To toData.igp.GetLength(0) - 1
                toData.igp(i) = Me.igp(i)
            Next

            toData.bcd = Me.bcd
            toData.SCD = Me.SCD
            toData.dmy = Me.dmy

            For i As Integer = 0 To toData.lly.GetLength(0) - 1
                toData.lly(i) = Me.lly(i)
            Next

            For i As Integer = 0 To toData.lgp.GetLength(0) - 1
                toData.lgp(i) = Me.lgp(i)
            Next

            For i As Integer = 0 To toData.win.GetLength(0) - 1
                toData.win(i) = Me.win(i)
            Next

            For i As Integer = 0 To toData.stk.GetLength(0) - 1
                toData.stk(i) = Me.stk(i)
            Next

            toData.del = Me.del

            ' 24 iterations for an initialized toData, each read through the SIG getter.
            For i As Integer = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(i) = Me.SIG(i)
            Next

            toData.pnm = Me.pnm
        End Sub

        ''' <summary>
        ''' Moves a BETAPARA_OLD into the old file form. The inh and igp loops are bounded by Me's
        ''' arrays and the rest by fromData's, so both must be initialized.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As BETAPARA_OLD) Implements IFixedArrayFileIO(Of BETAPARA_OLD).ToAccessData
            Me.flg = fromData.flg
            Me.ply = fromData.ply
            Me.sfg = fromData.sfg
            Me.cfg = fromData.cfg
            Me.dfg = fromData.dfg
            Me.cpn = fromData.cpn
            Me.oct_Renamed = fromData.oct_Renamed
            Me.afg = fromData.afg
            Me.oly = fromData.oly
            Me.ely = fromData.ely

            For i As Integer = 0 To Me.inh.GetLength(0) - 1
                Me.inh(i) = fromData.inh(i)
            Next i

            For i As Integer = 0 To Me.igp.GetLength(0) - 1
                Me.igp(i) = fromData.igp(i)
            Next i

            Me.bcd = fromData.bcd
            Me.SCD = fromData.SCD
            Me.dmy = fromData.dmy

            For i As Integer = 0 To fromData.lly.GetLength(0) - 1
                Me.lly(i) = fromData.lly(i)
            Next i

            For i As Integer = 0 To fromData.lgp.GetLength(0) - 1
                Me.lgp(i) = fromData.lgp(i)
            Next i

            For i As Integer = 0 To fromData.win.GetLength(0) - 1
                Me.win(i) = fromData.win(i)
            Next i

            For i As Integer = 0 To fromData.stk.GetLength(0) - 1
                Me.stk(i) = fromData.stk(i)
            Next i

            Me.del = fromData.del

            ' Writing through the setter fixes every old SIG entry at 32 characters.
            For i As Integer = 0 To fromData.SIG.GetLength(0) - 1
                Me.SIG(i) = fromData.SIG(i)
            Next

            Me.pnm = fromData.pnm
        End Sub
    End Structure

    ''' <summary>
    ''' Old layout laid out for marshaling, with SIG packed into a 768-byte buffer as in
    ''' BETAPARA_Declare, Integer dmy, and no Stack.
    ''' </summary>
    Public Structure BETAPARA_OLD_Declare
        Implements IDeclareInterface(Of BETAPARA_OLD), IFixedArrayInterface
        Dim flg As Byte
        Dim ply As Byte
        Dim sfg As Byte
        Dim cfg As Byte
        Dim dfg As Byte
        Dim cpn As Byte
        Dim oct_Renamed As Byte
        Dim afg As Byte
        Dim oly As Short
        Dim ely As Short
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim inh() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim igp() As Single
        Dim bcd As Short
        Dim SCD As Short
        Dim dmy As Integer
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lly() As Byte
        <VBFixedArray(lay_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(lay_Size + 1))> Dim lgp() As Single
        <VBFixedArray(win_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(win_Size + 1))> Dim win() As Single
        <VBFixedArray(stk_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(stk_Size + 1))> Dim stk() As Single
        Dim del As Single
        ''' <summary>
        ''' 24 blocks of 32 bytes, 768 in all; block i starts at byte i*32.
        ''' </summary>
        <VBFixedArray(pnmStr_Size * SIGStr_Size - 1), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(pnmStr_Size * SIGStr_Size))> Dim SIG() As Byte
        <VBFixedString(pnmStr_Size)> Dim pnm As String

        ''' <summary>
        ''' Allocates the arrays and the 768-byte SIG buffer; pnm stays Nothing until
        ''' FromManagedData assigns it.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.inh(lay_Size)
            ReDim Me.igp(lay_Size)
            ReDim Me.lly(lay_Size)
            ReDim Me.lgp(lay_Size)
            ReDim Me.win(win_Size)
            ReDim Me.stk(stk_Size)
            ReDim Me.SIG(pnmStr_Size * SIGStr_Size - 1)
        End Sub

        ''' <summary>
        ''' Fills this form from a BETAPARA_OLD, with mixed loop bounds as in the current-layout
        ''' version, so both sides must be initialized.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As BETAPARA_OLD) Implements IDeclareInterface(Of BETAPARA_OLD).FromManagedData
            Me.flg = fromData.flg
            Me.ply = fromData.ply
            Me.sfg = fromData.sfg
            Me.cfg = fromData.cfg
            Me.dfg = fromData.dfg
            Me.cpn = fromData.cpn
            Me.oct_Renamed = fromData.oct_Renamed
            Me.afg = fromData.afg
            Me.oly = fromData.oly
            Me.ely = fromData.ely

            For i As Integer = 0 To Me.inh.GetLength(0) - 1
                Me.inh(i) = fromData.inh(i)
            Next i

            For i As Integer = 0 To Me.igp.GetLength(0) - 1
                Me.igp(i) = fromData.igp(i)
            Next i

            Me.bcd = fromData.bcd
            Me.SCD = fromData.SCD
            Me.dmy = fromData.dmy

            For i As Integer = 0 To fromData.lly.GetLength(0) - 1
                Me.lly(i) = fromData.lly(i)
            Next i

            For i As Integer = 0 To fromData.lgp.GetLength(0) - 1
                Me.lgp(i) = fromData.lgp(i)
            Next i

            For i As Integer = 0 To fromData.win.GetLength(0) - 1
                Me.win(i) = fromData.win(i)
            Next i

            For i As Integer = 0 To fromData.stk.GetLength(0) - 1
                Me.stk(i) = fromData.stk(i)
            Next i

            Me.del = fromData.del

            For i As Integer = 0 To fromData.SIG.GetLength(0) - 1
                ' Each old SIG string goes into the block at offset i * 32 with length 32, so the
                ' 24 entries exactly fill bytes 0 to 767.
                StringUtility.FromStringToBytesAtIndex(fromData.SIG(i), Me.SIG, i * SIGStr_Size, SIGStr_Size)
            Next

            Me.pnm = fromData.pnm
        End Sub

        ''' <summary>
        ''' Rebuilds a BETAPARA_OLD from this form, bounded by toData's arrays, so toData must be
        ''' initialized.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As BETAPARA_OLD) Implements IDeclareInterface(Of BETAPARA_OLD).ToManagedData
            toData.flg = Me.flg
            toData.ply = Me.ply
            toData.sfg = Me.sfg
            toData.cfg = Me.cfg
            toData.dfg = Me.dfg
            toData.cpn = Me.cpn
            toData.oct_Renamed = Me.oct_Renamed
            toData.afg = Me.afg
            toData.oly = Me.oly
            toData.ely = Me.ely

            For i As Integer = 0 To toData.inh.GetLength(0) - 1
                toData.inh(i) = Me.inh(i)
            Next i

            For i As Integer = 0 To toData.igp.GetLength(0) - 1
                toData.igp(i) = Me.igp(i)
            Next i

            toData.bcd = Me.bcd
            toData.SCD = Me.SCD
            toData.dmy = Me.dmy

            For i As Integer = 0 To toData.lly.GetLength(0) - 1
                toData.lly(i) = Me.lly(i)
            Next i

            For i As Integer = 0 To toData.lgp.GetLength(0) - 1
                toData.lgp(i) = Me.lgp(i)
            Next i

            For i As Integer = 0 To toData.win.GetLength(0) - 1
                toData.win(i) = Me.win(i)
            Next i

            For i As Integer = 0 To toData.stk.GetLength(0) - 1
                toData.stk(i) = Me.stk(i)
            Next i

            toData.del = Me.del

            For i As Integer = 0 To toData.SIG.GetLength(0) - 1
                ' Reads block i back from offset i * 32, the same offsets FromManagedData used; i
                ' = 23 reads bytes 736 to 767.
                toData.SIG(i) = StringUtility.FromBytesToStringAtIndex(Me.SIG, i * SIGStr_Size, SIGStr_Size)
            Next

            toData.pnm = Me.pnm
        End Sub
    End Structure

#End Region

End Module
