' Describes one 436-byte record in three shapes and copies values between them. Exttbl holds its
' groups as managed arrays whose explicit offsets and inline-array marshalling match the byte
' layout, and it fills itself from a BinaryReader in field order. Exttbl_IO mirrors the same
' fields with fixed-length array markers and copies to and from an Exttbl element by element.
' Exttbl_Declare stores each array element as its own scalar at the same offset and reaches those
' scalars through private indexed accessors during conversion. The size constants set every
' array's upper bound, and an Exttbl needs Initialize before any copy writes into it.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO
Public Module ExttblMODULE

	'--- define external characteristic table ---
	Private Const ref_Size As Integer = 15
	Private Const pin_Size As Integer = 7
	Private Const SIG_Size As Integer = 31
	Private Const rep_Size As Integer = 15
	Private Const nsg_Size As Integer = 31
	Private Const pln_Size As Integer = 63
    ''' <summary>
    ''' Size 436 is where the last field ends: pln starts at 176 and takes 64 × 4 = 256 bytes,
    ''' ending at 432, and the 4-byte vct then ends the record at 436. Exttbl_Declare repeats the
    ''' same offsets and the same size.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=436)> _
Public Structure Exttbl
        Implements IFixedArrayInterface, IBinnaryIO

        ''' <summary>
        ''' ByValArray with SizeConst 16 makes the marshaller place the array inline as 16 bytes at
        ''' this offset, so pin starts at 0 + 16 = 16. VBFixedArray carries the upper bound 15, not
        ''' the count.
        ''' </summary>
        <FieldOffset(0), MarshalAs(UnmanagedType.ByValArray, sizeconst:=ref_Size + 1), VBFixedArray(ref_Size)> Public [ref]() As Byte
        <FieldOffset(16), MarshalAs(UnmanagedType.ByValArray, sizeconst:=pin_Size + 1), VBFixedArray(pin_Size)> Public pin() As Byte
        ''' <summary>
        ''' SIG takes 32 bytes from offset 24, ending at 56, where rep begins.
        ''' </summary>
        <FieldOffset(24), MarshalAs(UnmanagedType.ByValArray, sizeconst:=SIG_Size + 1), VBFixedArray(SIG_Size)> Public SIG() As Byte
        <FieldOffset(56), MarshalAs(UnmanagedType.ByValArray, sizeconst:=rep_Size + 1), VBFixedArray(rep_Size)> Public rep() As Byte
        <FieldOffset(72)> Public cx As Double
        <FieldOffset(80)> Public cy As Double
        <FieldOffset(88)> Public id As Integer
        <FieldOffset(92)> Public SNO As Integer
        <FieldOffset(96)> Public PNo As Integer
        ''' <summary>
        ''' rec occupies offsets 100 to 127, the 28 bytes left before len_Renamed at 128.
        ''' </summary>
        <FieldOffset(100)> Public rec As RecTbl
        <FieldOffset(128)> Public len_Renamed As Single
        <FieldOffset(132)> Public npr As Integer
        <FieldOffset(136)> Public cmp As Integer
        <FieldOffset(140)> Public nid As Integer
        <FieldOffset(144), MarshalAs(UnmanagedType.ByValArray, sizeconst:=nsg_Size + 1), VBFixedArray(nsg_Size)> Public nsg() As Byte
        ''' <summary>
        ''' pln holds 64 Single values of 4 bytes each, running from offset 176 up to 431.
        ''' </summary>
        <FieldOffset(176), MarshalAs(UnmanagedType.ByValArray, sizeconst:=pln_Size + 1), VBFixedArray(pln_Size)> Public pln() As Single
        <FieldOffset(432)> Public vct As Integer

        ''' <summary>
        ''' ReDim sets the upper bound, so each array gets its constant plus one zeroed elements,
        ''' and any existing contents are discarded because Preserve is not used. A default Exttbl
        ''' has no arrays until this runs, and the copy methods of Exttbl_IO and Exttbl_Declare
        ''' index its arrays in place, so they need it first.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim [ref](ref_Size)
            ReDim pin(pin_Size)
            ReDim SIG(SIG_Size)
            ReDim rep(rep_Size)
            ReDim nsg(nsg_Size)
            ReDim pln(pln_Size)
        End Sub

        ''' <summary>
        ''' Turns the pin bytes into text through StringUtility.GetStr; SigName and RefName apply
        ''' the same conversion to SIG and ref.
        ''' </summary>
        Public ReadOnly Property PinName() As String
            Get
                Return StringUtility.GetStr(pin)
            End Get
        End Property

        Public ReadOnly Property SigName() As String
            Get
                Return StringUtility.GetStr(SIG)
            End Get
        End Property

        Public ReadOnly Property RefName() As String
            Get
                Return StringUtility.GetStr([ref])
            End Get
        End Property

        ''' <summary>
        ''' Reads one record from the reader's current position in exactly the order the fields are
        ''' laid out, so the stream must hold the values in that order. It returns True boxed as
        ''' Object whenever it finishes. When the stream ends too early, the fixed-size numeric
        ''' reads raise an exception instead of the method returning a failure value.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
            Dim i As Integer
            ' Initialize matters mainly for pln, which is filled element by element below. The
            ' byte groups are replaced outright by the arrays ReadBytes returns.
            Initialize()

            ' ReadBytes returns a new array. That array can be shorter than requested when the
            ' stream ends, and in that case ref, pin, SIG, rep or nsg hold fewer elements than
            ' their constants allow.
            [ref] = BR.ReadBytes(ref_Size + 1)
            pin = BR.ReadBytes(pin_Size + 1)
            SIG = BR.ReadBytes(SIG_Size + 1)
            rep = BR.ReadBytes(rep_Size + 1)
            cx = BR.ReadDouble()
            cy = BR.ReadDouble()
            id = BR.ReadInt32
            SNO = BR.ReadInt32
            PNo = BR.ReadInt32
            ' The reads that follow assume rec.Load leaves the reader just past rec's data,
            ' positioned at the value for len_Renamed.
            rec.Load(BR)
            len_Renamed = BR.ReadSingle
            npr = BR.ReadInt32
            cmp = BR.ReadInt32
            nid = BR.ReadInt32
            nsg = BR.ReadBytes(nsg_Size + 1)

            ' Reads 64 Singles (indices 0 to pln_Size), 256 bytes in all, into the array that
            ' Initialize allocated.
            For i = 0 To pln_Size
                pln(i) = BR.ReadSingle
            Next i

            ' vct is read last, so the reader is left just past this record's final four bytes.
            vct = BR.ReadInt32

            Return True

        End Function

        Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
            Return -1
        End Function
    End Structure

    ''' <summary>
    ''' Carries the same fields as Exttbl in the same order, but with default sequential layout and
    ''' no explicit offsets. VBFixedArray records each array's upper bound for the Visual Basic file
    ''' routines that honour that attribute. The arrays stay Nothing until Initialize runs.
    ''' </summary>
    Friend Structure Exttbl_IO
        Implements IFixedArrayFileIO(Of Exttbl)

        <VBFixedArray(ref_Size)> Public [ref]() As Byte
        <VBFixedArray(pin_Size)> Public pin() As Byte
        <VBFixedArray(SIG_Size)> Public SIG() As Byte
        <VBFixedArray(rep_Size)> Public rep() As Byte
        Public cx As Double
        Public cy As Double
        Public id As Integer
        Public SNO As Integer
        Public PNo As Integer
        Public rec As RecTbl
        Public len_Renamed As Single
        Public npr As Integer
        Public cmp As Integer
        Public nid As Integer
        <VBFixedArray(nsg_Size)> Public nsg() As Byte
        <VBFixedArray(pln_Size)> Public pln() As Single
        Public vct As Integer


        ''' <summary>
        ''' Must run before ToAccessData, whose loops take their bounds from these arrays, and
        ''' before FromAccessData reads from them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayFileIO(Of Exttbl).Initialize
            ReDim [ref](ref_Size)
            ReDim pin(pin_Size)
            ReDim SIG(SIG_Size)
            ReDim rep(rep_Size)
            ReDim nsg(nsg_Size)
            ReDim pln(pln_Size)
        End Sub

        ''' <summary>
        ''' Copies this record into toData. Each loop runs over toData's array length, so toData
        ''' must already be initialised and each array here must be at least as long; for example, a
        ''' 16-element toData.ref reads indices 0 to 15 from this ref. Values go into toData's
        ''' existing arrays, so afterwards the two records do not share array instances.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As Exttbl) Implements IFixedArrayFileIO(Of Exttbl).FromAccessData
            Dim i As Integer

            For i = 0 To toData.ref.GetLength(0) - 1
                toData.ref(i) = Me.ref(i)
            Next i

            For i = 0 To toData.pin.GetLength(0) - 1
                toData.pin(i) = Me.pin(i)
            Next i

            For i = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(i) = Me.SIG(i)
            Next i

            For i = 0 To toData.rep.GetLength(0) - 1
                toData.rep(i) = Me.rep(i)
            Next i

            toData.cx = Me.cx
            toData.cy = Me.cy
            toData.id = Me.id
            toData.SNO = Me.SNO
            toData.PNo = Me.PNo
            ' rec and the scalar fields are assigned directly; only the array groups need loops.
            toData.rec = Me.rec
            toData.len_Renamed = Me.len_Renamed
            toData.npr = Me.npr
            toData.cmp = Me.cmp
            toData.nid = Me.nid

            For i = 0 To toData.nsg.GetLength(0) - 1
                toData.nsg(i) = Me.nsg(i)
            Next i

            For i = 0 To toData.pln.GetLength(0) - 1
                toData.pln(i) = Me.pln(i)
            Next i

            toData.vct = Me.vct
        End Sub

        ''' <summary>
        ''' Works in the reverse direction of FromAccessData and fills this record from fromData.
        ''' Loop bounds come from this record's arrays, so Initialize must have run here, and
        ''' fromData's arrays must be at least as long or indexing raises.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As Exttbl) Implements IFixedArrayFileIO(Of Exttbl).ToAccessData
            Dim i As Integer

            For i = 0 To Me.ref.GetLength(0) - 1
                Me.ref(i) = fromData.ref(i)
            Next

            For i = 0 To Me.pin.GetLength(0) - 1
                Me.pin(i) = fromData.pin(i)
            Next i

            For i = 0 To Me.SIG.GetLength(0) - 1
                Me.SIG(i) = fromData.SIG(i)
            Next i

            For i = 0 To Me.rep.GetLength(0) - 1
                Me.rep(i) = fromData.rep(i)
            Next

            Me.cx = fromData.cx
            Me.cy = fromData.cy
            Me.id = fromData.id
            Me.SNO = fromData.SNO
            Me.PNo = fromData.PNo
            Me.rec = fromData.rec
            Me.len_Renamed = fromData.len_Renamed
            Me.npr = fromData.npr
            Me.cmp = fromData.cmp
            Me.nid = fromData.nid

            For i = 0 To Me.nsg.GetLength(0) - 1
                Me.nsg(i) = fromData.nsg(i)
            Next i

            For i = 0 To Me.pln.GetLength(0) - 1
                Me.pln(i) = fromData.pln(i)
            Next i

            Me.vct = fromData.vct
        End Sub
    End Structure


	''' <summary>
	''' Uses the same 436 bytes and offsets as Exttbl, but each array element is a separate Byte or
	''' Single field, so the record holds only value fields and no array references. Conversion to
	''' and from Exttbl goes through the private indexed accessors further down, because there are
	''' no arrays to index.
	''' </summary>
	<StructLayout(LayoutKind.Explicit, Size:=436)> _
	Structure Exttbl_Declare
        Implements IDeclareInterface(Of Exttbl)

        ''' <summary>
        ''' ref0 to ref15 take offsets 0 to 15, one byte each, in the same place as Exttbl.ref.
        ''' </summary>
        <FieldOffset(0)> Public ref0 As Byte
        <FieldOffset(1)> Public ref1 As Byte
        <FieldOffset(2)> Public ref2 As Byte
        <FieldOffset(3)> Public ref3 As Byte
        <FieldOffset(4)> Public ref4 As Byte
        <FieldOffset(5)> Public ref5 As Byte
        <FieldOffset(6)> Public ref6 As Byte
        <FieldOffset(7)> Public ref7 As Byte
        <FieldOffset(8)> Public ref8 As Byte
        <FieldOffset(9)> Public ref9 As Byte
        <FieldOffset(10)> Public ref10 As Byte
        <FieldOffset(11)> Public ref11 As Byte
        <FieldOffset(12)> Public ref12 As Byte
        <FieldOffset(13)> Public ref13 As Byte
        <FieldOffset(14)> Public ref14 As Byte
        <FieldOffset(15)> Public ref15 As Byte
        <FieldOffset(16)> Public pin0 As Byte
        <FieldOffset(17)> Public pin1 As Byte
        <FieldOffset(18)> Public pin2 As Byte
        <FieldOffset(19)> Public pin3 As Byte
        <FieldOffset(20)> Public pin4 As Byte
        <FieldOffset(21)> Public pin5 As Byte
        <FieldOffset(22)> Public pin6 As Byte
        <FieldOffset(23)> Public pin7 As Byte
        ''' <summary>
        ''' SIG0 to SIG31 fill offsets 24 to 55, matching Exttbl.SIG.
        ''' </summary>
        <FieldOffset(24)> Public SIG0 As Byte
        <FieldOffset(25)> Public SIG1 As Byte
        <FieldOffset(26)> Public SIG2 As Byte
        <FieldOffset(27)> Public SIG3 As Byte
        <FieldOffset(28)> Public SIG4 As Byte
        <FieldOffset(29)> Public SIG5 As Byte
        <FieldOffset(30)> Public SIG6 As Byte
        <FieldOffset(31)> Public SIG7 As Byte
        <FieldOffset(32)> Public SIG8 As Byte
        <FieldOffset(33)> Public SIG9 As Byte
        <FieldOffset(34)> Public SIG10 As Byte
        <FieldOffset(35)> Public SIG11 As Byte
        <FieldOffset(36)> Public SIG12 As Byte
        <FieldOffset(37)> Public SIG13 As Byte
        <FieldOffset(38)> Public SIG14 As Byte
        <FieldOffset(39)> Public SIG15 As Byte
        <FieldOffset(40)> Public SIG16 As Byte
        <FieldOffset(41)> Public SIG17 As Byte
        <FieldOffset(42)> Public SIG18 As Byte
        <FieldOffset(43)> Public SIG19 As Byte
        <FieldOffset(44)> Public SIG20 As Byte
        <FieldOffset(45)> Public SIG21 As Byte
        <FieldOffset(46)> Public SIG22 As Byte
        <FieldOffset(47)> Public SIG23 As Byte
        <FieldOffset(48)> Public SIG24 As Byte
        <FieldOffset(49)> Public SIG25 As Byte
        <FieldOffset(50)> Public SIG26 As Byte
        <FieldOffset(51)> Public SIG27 As Byte
        <FieldOffset(52)> Public SIG28 As Byte
        <FieldOffset(53)> Public SIG29 As Byte
        <FieldOffset(54)> Public SIG30 As Byte
        <FieldOffset(55)> Public SIG31 As Byte
        <FieldOffset(56)> Public rep0 As Byte
        <FieldOffset(57)> Public rep1 As Byte
        <FieldOffset(58)> Public rep2 As Byte
        <FieldOffset(59)> Public rep3 As Byte
        <FieldOffset(60)> Public rep4 As Byte
        <FieldOffset(61)> Public rep5 As Byte
        <FieldOffset(62)> Public rep6 As Byte
        <FieldOffset(63)> Public rep7 As Byte
        <FieldOffset(64)> Public rep8 As Byte
        <FieldOffset(65)> Public rep9 As Byte
        <FieldOffset(66)> Public rep10 As Byte
        <FieldOffset(67)> Public rep11 As Byte
        <FieldOffset(68)> Public rep12 As Byte
        <FieldOffset(69)> Public rep13 As Byte
        <FieldOffset(70)> Public rep14 As Byte
        <FieldOffset(71)> Public rep15 As Byte
        <FieldOffset(72)> Public cx As Double
        <FieldOffset(80)> Public cy As Double
        <FieldOffset(88)> Public id As Integer
        <FieldOffset(92)> Public SNO As Integer
        <FieldOffset(96)> Public PNo As Integer
        ''' <summary>
        ''' As in Exttbl, rec spans offsets 100 to 127 before len_Renamed.
        ''' </summary>
        <FieldOffset(100)> Public rec As RecTbl
        <FieldOffset(128)> Public len_Renamed As Single
        <FieldOffset(132)> Public npr As Integer
        <FieldOffset(136)> Public cmp As Integer
        <FieldOffset(140)> Public nid As Integer
        ''' <summary>
        ''' nsg0 to nsg31 fill offsets 144 to 175, right before the first pln value.
        ''' </summary>
        <FieldOffset(144)> Public nsg0 As Byte
        <FieldOffset(145)> Public nsg1 As Byte
        <FieldOffset(146)> Public nsg2 As Byte
        <FieldOffset(147)> Public nsg3 As Byte
        <FieldOffset(148)> Public nsg4 As Byte
        <FieldOffset(149)> Public nsg5 As Byte
        <FieldOffset(150)> Public nsg6 As Byte
        <FieldOffset(151)> Public nsg7 As Byte
        <FieldOffset(152)> Public nsg8 As Byte
        <FieldOffset(153)> Public nsg9 As Byte
        <FieldOffset(154)> Public nsg10 As Byte
        <FieldOffset(155)> Public nsg11 As Byte
        <FieldOffset(156)> Public nsg12 As Byte
        <FieldOffset(157)> Public nsg13 As Byte
        <FieldOffset(158)> Public nsg14 As Byte
        <FieldOffset(159)> Public nsg15 As Byte
        <FieldOffset(160)> Public nsg16 As Byte
        <FieldOffset(161)> Public nsg17 As Byte
        <FieldOffset(162)> Public nsg18 As Byte
        <FieldOffset(163)> Public nsg19 As Byte
        <FieldOffset(164)> Public nsg20 As Byte
        <FieldOffset(165)> Public nsg21 As Byte
        <FieldOffset(166)> Public nsg22 As Byte
        <FieldOffset(167)> Public nsg23 As Byte
        <FieldOffset(168)> Public nsg24 As Byte
        <FieldOffset(169)> Public nsg25 As Byte
        <FieldOffset(170)> Public nsg26 As Byte
        <FieldOffset(171)> Public nsg27 As Byte
        <FieldOffset(172)> Public nsg28 As Byte
        <FieldOffset(173)> Public nsg29 As Byte
        <FieldOffset(174)> Public nsg30 As Byte
        <FieldOffset(175)> Public nsg31 As Byte
        ''' <summary>
        ''' Element k of pln sits at 176 + 4k; for k = 63 that gives 428, and its four bytes end at
        ''' 432, where vct starts.
        ''' </summary>
        <FieldOffset(176)> Public pln0 As Single
        <FieldOffset(180)> Public pln1 As Single
        <FieldOffset(184)> Public pln2 As Single
        <FieldOffset(188)> Public pln3 As Single
        <FieldOffset(192)> Public pln4 As Single
        <FieldOffset(196)> Public pln5 As Single
        <FieldOffset(200)> Public pln6 As Single
        <FieldOffset(204)> Public pln7 As Single
        <FieldOffset(208)> Public pln8 As Single
        <FieldOffset(212)> Public pln9 As Single
        <FieldOffset(216)> Public pln10 As Single
        <FieldOffset(220)> Public pln11 As Single
        <FieldOffset(224)> Public pln12 As Single
        <FieldOffset(228)> Public pln13 As Single
        <FieldOffset(232)> Public pln14 As Single
        <FieldOffset(236)> Public pln15 As Single
        <FieldOffset(240)> Public pln16 As Single
        <FieldOffset(244)> Public pln17 As Single
        <FieldOffset(248)> Public pln18 As Single
        <FieldOffset(252)> Public pln19 As Single
        <FieldOffset(256)> Public pln20 As Single
        <FieldOffset(260)> Public pln21 As Single
        <FieldOffset(264)> Public pln22 As Single
        <FieldOffset(268)> Public pln23 As Single
        <FieldOffset(272)> Public pln24 As Single
        <FieldOffset(276)> Public pln25 As Single
        <FieldOffset(280)> Public pln26 As Single
        <FieldOffset(284)> Public pln27 As Single
        <FieldOffset(288)> Public pln28 As Single
        <FieldOffset(292)> Public pln29 As Single
        <FieldOffset(296)> Public pln30 As Single
        <FieldOffset(300)> Public pln31 As Single
        <FieldOffset(304)> Public pln32 As Single
        <FieldOffset(308)> Public pln33 As Single
        <FieldOffset(312)> Public pln34 As Single
        <FieldOffset(316)> Public pln35 As Single
        <FieldOffset(320)> Public pln36 As Single
        <FieldOffset(324)> Public pln37 As Single
        <FieldOffset(328)> Public pln38 As Single
        <FieldOffset(332)> Public pln39 As Single
        <FieldOffset(336)> Public pln40 As Single
        <FieldOffset(340)> Public pln41 As Single
        <FieldOffset(344)> Public pln42 As Single
        <FieldOffset(348)> Public pln43 As Single
        <FieldOffset(352)> Public pln44 As Single
        <FieldOffset(356)> Public pln45 As Single
        <FieldOffset(360)> Public pln46 As Single
        <FieldOffset(364)> Public pln47 As Single
        <FieldOffset(368)> Public pln48 As Single
        <FieldOffset(372)> Public pln49 As Single
        <FieldOffset(376)> Public pln50 As Single
        <FieldOffset(380)> Public pln51 As Single
        <FieldOffset(384)> Public pln52 As Single
        <FieldOffset(388)> Public pln53 As Single
        <FieldOffset(392)> Public pln54 As Single
        <FieldOffset(396)> Public pln55 As Single
        <FieldOffset(400)> Public pln56 As Single
        <FieldOffset(404)> Public pln57 As Single
        <FieldOffset(408)> Public pln58 As Single
        <FieldOffset(412)> Public pln59 As Single
        <FieldOffset(416)> Public pln60 As Single
        <FieldOffset(420)> Public pln61 As Single
        <FieldOffset(424)> Public pln62 As Single
        <FieldOffset(428)> Public pln63 As Single
        <FieldOffset(432)> Public vct As Integer

        ''' <summary>
        ''' Reads a ref field by position. Indices 0 to 15 select a field; any other index matches
        ''' no Case, so the function returns 0, the Byte default. The getters for pin, SIG, rep, nsg
        ''' and pln behave the same way over their own ranges.
        ''' </summary>
        Private Function [ref](ByVal index As Integer) As Byte
            Select Case index
                Case 0 : Return ref0
                Case 1 : Return ref1
                Case 2 : Return ref2
                Case 3 : Return ref3
                Case 4 : Return ref4
                Case 5 : Return ref5
                Case 6 : Return ref6
                Case 7 : Return ref7
                Case 8 : Return ref8
                Case 9 : Return ref9
                Case 10 : Return ref10
                Case 11 : Return ref11
                Case 12 : Return ref12
                Case 13 : Return ref13
                Case 14 : Return ref14
                Case 15 : Return ref15
            End Select
        End Function
        ''' <summary>
        ''' Writes a ref field by position and shares its name with the getter, which the argument
        ''' count distinguishes. It stores data into the field for indices 0 to 15 and does nothing
        ''' for any other index. data is passed ByRef but only read, and the pin, SIG, rep, nsg and
        ''' pln setters follow the same pattern.
        ''' </summary>
        Private Sub [ref](ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0 : ref0 = data
                Case 1 : ref1 = data
                Case 2 : ref2 = data
                Case 3 : ref3 = data
                Case 4 : ref4 = data
                Case 5 : ref5 = data
                Case 6 : ref6 = data
                Case 7 : ref7 = data
                Case 8 : ref8 = data
                Case 9 : ref9 = data
                Case 10 : ref10 = data
                Case 11 : ref11 = data
                Case 12 : ref12 = data
                Case 13 : ref13 = data
                Case 14 : ref14 = data
                Case 15 : ref15 = data
            End Select
        End Sub
        ''' <summary>
        ''' The pin accessors cover only indices 0 to 7; index 8 reads as 0 and is ignored on write.
        ''' </summary>
        Private Function pin(ByVal index As Integer) As Byte
            Select Case index
                Case 0 : Return pin0
                Case 1 : Return pin1
                Case 2 : Return pin2
                Case 3 : Return pin3
                Case 4 : Return pin4
                Case 5 : Return pin5
                Case 6 : Return pin6
                Case 7 : Return pin7
            End Select
        End Function
        Private Sub pin(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0 : pin0 = data
                Case 1 : pin1 = data
                Case 2 : pin2 = data
                Case 3 : pin3 = data
                Case 4 : pin4 = data
                Case 5 : pin5 = data
                Case 6 : pin6 = data
                Case 7 : pin7 = data
            End Select
        End Sub
        ''' <summary>
        ''' The SIG accessors cover indices 0 to 31.
        ''' </summary>
        Private Function SIG(ByVal index As Integer) As Byte
            Select Case index
                Case 0 : Return SIG0
                Case 1 : Return SIG1
                Case 2 : Return SIG2
                Case 3 : Return SIG3
                Case 4 : Return SIG4
                Case 5 : Return SIG5
                Case 6 : Return SIG6
                Case 7 : Return SIG7
                Case 8 : Return SIG8
                Case 9 : Return SIG9
                Case 10 : Return SIG10
                Case 11 : Return SIG11
                Case 12 : Return SIG12
                Case 13 : Return SIG13
                Case 14 : Return SIG14
                Case 15 : Return SIG15
                Case 16 : Return SIG16
                Case 17 : Return SIG17
                Case 18 : Return SIG18
                Case 19 : Return SIG19
                Case 20 : Return SIG20
                Case 21 : Return SIG21
                Case 22 : Return SIG22
                Case 23 : Return SIG23
                Case 24 : Return SIG24
                Case 25 : Return SIG25
                Case 26 : Return SIG26
                Case 27 : Return SIG27
                Case 28 : Return SIG28
                Case 29 : Return SIG29
                Case 30 : Return SIG30
                Case 31 : Return SIG31
            End Select
        End Function
        Private Sub SIG(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0 : SIG0 = data
                Case 1 : SIG1 = data
                Case 2 : SIG2 = data
                Case 3 : SIG3 = data
                Case 4 : SIG4 = data
                Case 5 : SIG5 = data
                Case 6 : SIG6 = data
                Case 7 : SIG7 = data
                Case 8 : SIG8 = data
                Case 9 : SIG9 = data
                Case 10 : SIG10 = data
                Case 11 : SIG11 = data
                Case 12 : SIG12 = data
                Case 13 : SIG13 = data
                Case 14 : SIG14 = data
                Case 15 : SIG15 = data
                Case 16 : SIG16 = data
                Case 17 : SIG17 = data
                Case 18 : SIG18 = data
                Case 19 : SIG19 = data
                Case 20 : SIG20 = data
                Case 21 : SIG21 = data
                Case 22 : SIG22 = data
                Case 23 : SIG23 = data
                Case 24 : SIG24 = data
                Case 25 : SIG25 = data
                Case 26 : SIG26 = data
                Case 27 : SIG27 = data
                Case 28 : SIG28 = data
                Case 29 : SIG29 = data
                Case 30 : SIG30 = data
                Case 31 : SIG31 = data
            End Select
        End Sub
        Private Function rep(ByVal index As Integer) As Byte
            Select Case index
                Case 0 : Return rep0
                Case 1 : Return rep1
                Case 2 : Return rep2
                Case 3 : Return rep3
                Case 4 : Return rep4
                Case 5 : Return rep5
                Case 6 : Return rep6
                Case 7 : Return rep7
                Case 8 : Return rep8
                Case 9 : Return rep9
                Case 10 : Return rep10
                Case 11 : Return rep11
                Case 12 : Return rep12
                Case 13 : Return rep13
                Case 14 : Return rep14
                Case 15 : Return rep15
            End Select
        End Function
        Private Sub rep(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0 : rep0 = data
                Case 1 : rep1 = data
                Case 2 : rep2 = data
                Case 3 : rep3 = data
                Case 4 : rep4 = data
                Case 5 : rep5 = data
                Case 6 : rep6 = data
                Case 7 : rep7 = data
                Case 8 : rep8 = data
                Case 9 : rep9 = data
                Case 10 : rep10 = data
                Case 11 : rep11 = data
                Case 12 : rep12 = data
                Case 13 : rep13 = data
                Case 14 : rep14 = data
                Case 15 : rep15 = data
            End Select
        End Sub
        Private Function nsg(ByVal index As Integer) As Byte
            Select Case index
                Case 0 : Return nsg0
                Case 1 : Return nsg1
                Case 2 : Return nsg2
                Case 3 : Return nsg3
                Case 4 : Return nsg4
                Case 5 : Return nsg5
                Case 6 : Return nsg6
                Case 7 : Return nsg7
                Case 8 : Return nsg8
                Case 9 : Return nsg9
                Case 10 : Return nsg10
                Case 11 : Return nsg11
                Case 12 : Return nsg12
                Case 13 : Return nsg13
                Case 14 : Return nsg14
                Case 15 : Return nsg15
                Case 16 : Return nsg16
                Case 17 : Return nsg17
                Case 18 : Return nsg18
                Case 19 : Return nsg19
                Case 20 : Return nsg20
                Case 21 : Return nsg21
                Case 22 : Return nsg22
                Case 23 : Return nsg23
                Case 24 : Return nsg24
                Case 25 : Return nsg25
                Case 26 : Return nsg26
                Case 27 : Return nsg27
                Case 28 : Return nsg28
                Case 29 : Return nsg29
                Case 30 : Return nsg30
                Case 31 : Return nsg31
            End Select
        End Function
        Private Sub nsg(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0 : nsg0 = data
                Case 1 : nsg1 = data
                Case 2 : nsg2 = data
                Case 3 : nsg3 = data
                Case 4 : nsg4 = data
                Case 5 : nsg5 = data
                Case 6 : nsg6 = data
                Case 7 : nsg7 = data
                Case 8 : nsg8 = data
                Case 9 : nsg9 = data
                Case 10 : nsg10 = data
                Case 11 : nsg11 = data
                Case 12 : nsg12 = data
                Case 13 : nsg13 = data
                Case 14 : nsg14 = data
                Case 15 : nsg15 = data
                Case 16 : nsg16 = data
                Case 17 : nsg17 = data
                Case 18 : nsg18 = data
                Case 19 : nsg19 = data
                Case 20 : nsg20 = data
                Case 21 : nsg21 = data
                Case 22 : nsg22 = data
                Case 23 : nsg23 = data
                Case 24 : nsg24 = data
                Case 25 : nsg25 = data
                Case 26 : nsg26 = data
                Case 27 : nsg27 = data
                Case 28 : nsg28 = data
                Case 29 : nsg29 = data
                Case 30 : nsg30 = data
                Case 31 : nsg31 = data
            End Select
        End Sub
        ''' <summary>
        ''' The pln accessors read and write Single rather than Byte and cover indices 0 to 63.
        ''' </summary>
        Private Function pln(ByVal index As Integer) As Single
            Select Case index
                Case 0 : Return pln0
                Case 1 : Return pln1
                Case 2 : Return pln2
                Case 3 : Return pln3
                Case 4 : Return pln4
                Case 5 : Return pln5
                Case 6 : Return pln6
                Case 7 : Return pln7
                Case 8 : Return pln8
                Case 9 : Return pln9
                Case 10 : Return pln10
                Case 11 : Return pln11
                Case 12 : Return pln12
                Case 13 : Return pln13
                Case 14 : Return pln14
                Case 15 : Return pln15
                Case 16 : Return pln16
                Case 17 : Return pln17
                Case 18 : Return pln18
                Case 19 : Return pln19
                Case 20 : Return pln20
                Case 21 : Return pln21
                Case 22 : Return pln22
                Case 23 : Return pln23
                Case 24 : Return pln24
                Case 25 : Return pln25
                Case 26 : Return pln26
                Case 27 : Return pln27
                Case 28 : Return pln28
                Case 29 : Return pln29
                Case 30 : Return pln30
                Case 31 : Return pln31
                Case 32 : Return pln32
                Case 33 : Return pln33
                Case 34 : Return pln34
                Case 35 : Return pln35
                Case 36 : Return pln36
                Case 37 : Return pln37
                Case 38 : Return pln38
                Case 39 : Return pln39
                Case 40 : Return pln40
                Case 41 : Return pln41
                Case 42 : Return pln42
                Case 43 : Return pln43
                Case 44 : Return pln44
                Case 45 : Return pln45
                Case 46 : Return pln46
                Case 47 : Return pln47
                Case 48 : Return pln48
                Case 49 : Return pln49
                Case 50 : Return pln50
                Case 51 : Return pln51
                Case 52 : Return pln52
                Case 53 : Return pln53
                Case 54 : Return pln54
                Case 55 : Return pln55
                Case 56 : Return pln56
                Case 57 : Return pln57
                Case 58 : Return pln58
                Case 59 : Return pln59
                Case 60 : Return pln60
                Case 61 : Return pln61
                Case 62 : Return pln62
                Case 63 : Return pln63
            End Select
        End Function
        Private Sub pln(ByVal index As Integer, ByRef data As Single)
            Select Case index
                Case 0 : pln0 = data
                Case 1 : pln1 = data
                Case 2 : pln2 = data
                Case 3 : pln3 = data
                Case 4 : pln4 = data
                Case 5 : pln5 = data
                Case 6 : pln6 = data
                Case 7 : pln7 = data
                Case 8 : pln8 = data
                Case 9 : pln9 = data
                Case 10 : pln10 = data
                Case 11 : pln11 = data
                Case 12 : pln12 = data
                Case 13 : pln13 = data
                Case 14 : pln14 = data
                Case 15 : pln15 = data
                Case 16 : pln16 = data
                Case 17 : pln17 = data
                Case 18 : pln18 = data
                Case 19 : pln19 = data
                Case 20 : pln20 = data
                Case 21 : pln21 = data
                Case 22 : pln22 = data
                Case 23 : pln23 = data
                Case 24 : pln24 = data
                Case 25 : pln25 = data
                Case 26 : pln26 = data
                Case 27 : pln27 = data
                Case 28 : pln28 = data
                Case 29 : pln29 = data
                Case 30 : pln30 = data
                Case 31 : pln31 = data
                Case 32 : pln32 = data
                Case 33 : pln33 = data
                Case 34 : pln34 = data
                Case 35 : pln35 = data
                Case 36 : pln36 = data
                Case 37 : pln37 = data
                Case 38 : pln38 = data
                Case 39 : pln39 = data
                Case 40 : pln40 = data
                Case 41 : pln41 = data
                Case 42 : pln42 = data
                Case 43 : pln43 = data
                Case 44 : pln44 = data
                Case 45 : pln45 = data
                Case 46 : pln46 = data
                Case 47 : pln47 = data
                Case 48 : pln48 = data
                Case 49 : pln49 = data
                Case 50 : pln50 = data
                Case 51 : pln51 = data
                Case 52 : pln52 = data
                Case 53 : pln53 = data
                Case 54 : pln54 = data
                Case 55 : pln55 = data
                Case 56 : pln56 = data
                Case 57 : pln57 = data
                Case 58 : pln58 = data
                Case 59 : pln59 = data
                Case 60 : pln60 = data
                Case 61 : pln61 = data
                Case 62 : pln62 = data
                Case 63 : pln63 = data
            End Select
        End Sub

        ''' <summary>
        ''' Copies fromData into the scalar fields. The ref, pin, SIG and nsg loops use literal
        ''' bounds 15, 7 and 31, equal to ref_Size, pin_Size, SIG_Size and nsg_Size, while rep and
        ''' pln use the constants. Either way fromData's arrays must hold at least that many
        ''' elements or indexing raises; arrays from Initialize, or from Load on a complete stream,
        ''' are long enough.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As Exttbl) Implements IDeclareInterface(Of Exttbl).FromManagedData
            Dim i As Integer
            For i = 0 To 15
                ' Inside this structure, ref(i, value) binds to the private Sub overload, which
                ' writes the scalar for index i.
                [ref](i, fromData.ref(i))
            Next i
            For i = 0 To 7
                pin(i, fromData.pin(i))
            Next i
            For i = 0 To 31
                SIG(i, fromData.SIG(i))
            Next i
            For i = 0 To rep_Size
                rep(i, fromData.rep(i))
            Next
            Me.cx = fromData.cx
            Me.cy = fromData.cy
            Me.id = fromData.id
            Me.SNO = fromData.SNO
            Me.PNo = fromData.PNo
            Me.rec = fromData.rec
            Me.len_Renamed = fromData.len_Renamed
            Me.npr = fromData.npr
            Me.cmp = fromData.cmp
            Me.nid = fromData.nid
            For i = 0 To 31
                nsg(i, fromData.nsg(i))
            Next i
            ' Sends all 64 Singles through the pln setter into pln0 to pln63.
            For i = 0 To pln_Size
                pln(i, fromData.pln(i))
            Next i
            Me.vct = fromData.vct
        End Sub

        ''' <summary>
        ''' Fills toData's existing arrays from the scalar fields, with bounds taken from toData's
        ''' array lengths, so toData must be initialised first. If an array is longer than its
        ''' group, the extra positions receive 0 from the getter; a 20-element ref, for example,
        ''' gets ref0 to ref15 in indices 0 to 15 and 0 in indices 16 to 19.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Exttbl) Implements IDeclareInterface(Of Exttbl).ToManagedData
            Dim i As Integer

            ' Me.ref(i) here calls the private Function overload, because this structure has no
            ' ref array.
            For i = 0 To toData.ref.GetLength(0) - 1
                toData.ref(i) = Me.ref(i)
            Next

            For i = 0 To toData.pin.GetLength(0) - 1
                toData.pin(i) = Me.pin(i)
            Next i

            For i = 0 To toData.SIG.GetLength(0) - 1
                toData.SIG(i) = Me.SIG(i)
            Next i

            For i = 0 To toData.rep.GetLength(0) - 1
                toData.rep(i) = Me.rep(i)
            Next

            toData.cx = Me.cx
            toData.cy = Me.cy
            toData.id = Me.id
            toData.SNO = Me.SNO
            toData.PNo = Me.PNo
            toData.rec = Me.rec
            toData.len_Renamed = Me.len_Renamed
            toData.npr = Me.npr
            toData.cmp = Me.cmp
            toData.nid = Me.nid

            For i = 0 To toData.nsg.GetLength(0) - 1
                toData.nsg(i) = Me.nsg(i)
            Next i

            ' Each of the 64 pln positions comes from its own Single field through the getter.
            For i = 0 To toData.pln.GetLength(0) - 1
                toData.pln(i) = Me.pln(i)
            Next i

            toData.vct = Me.vct
        End Sub
    End Structure

End Module
