' Defines a record of sixteen ref bytes, eight pin bytes and an npr integer in two shapes. Nprtbl
' keeps the bytes in arrays that Initialize sizes and that are marshalled inline. Nprtbl_Declare
' spells out every byte as its own field. FromManagedData and ToManagedData copy between the two
' shapes one element at a time, through private index accessors that map each index to its field.
' An Nprtbl must be initialized before either copy, since both walk its arrays.
Option Explicit On
Imports System.Runtime.InteropServices
Public Module Nprtbl_MODULE
    ''' <summary>
    ''' This is an upper bound, not a length: ReDim and VBFixedArray read 15 as indices 0 to 15, so
    ''' ref holds 16 bytes, which is why the MarshalAs size adds one.
    ''' </summary>
    Private Const ref_Size As Integer = 15
    ''' <summary>
    ''' Upper bound for pin, giving 8 bytes at indices 0 to 7.
    ''' </summary>
    Private Const pin_Size As Integer = 7

    Public Structure Nprtbl
        Implements IFixedArrayInterface
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=CInt(ref_Size + 1))> <VBFixedArray(ref_Size)> Dim ref() As Byte 'ref1: Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=(pin_Size + 1))> <VBFixedArray(pin_Size)> Dim pin() As Byte  'pin1: Byte
        Dim npr As Integer

        ''' <summary>
        ''' Must run before the arrays are read or copied, because in a default Nprtbl both arrays
        ''' are Nothing.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim ref(ref_Size)
            ReDim pin(pin_Size)
        End Sub
    End Structure

    ''' <summary>
    ''' Flat copy of Nprtbl in which each array element is a separate named field, in array order,
    ''' followed by npr.
    ''' </summary>
    Public Structure Nprtbl_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of [Nprtbl])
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
        Dim pin0 As Byte
        Dim pin1 As Byte
        Dim pin2 As Byte
        Dim pin3 As Byte
        Dim pin4 As Byte
        Dim pin5 As Byte
        Dim pin6 As Byte
        Dim pin7 As Byte
        Dim npr As Integer

        ''' <summary>
        ''' Maps an index to its field, so an index outside 0 to 15 returns Nothing, which for Byte
        ''' is 0.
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
        ''' Stores data in the field for the index, and an index outside 0 to 15 is ignored without
        ''' error.
        ''' </summary>
        Private Sub ref(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0
                    ref0 = data
                Case 1
                    ref1 = data
                Case 2
                    ref2 = data
                Case 3
                    ref3 = data
                Case 4
                    ref4 = data
                Case 5
                    ref5 = data
                Case 6
                    ref6 = data
                Case 7
                    ref7 = data
                Case 8
                    ref8 = data
                Case 9
                    ref9 = data
                Case 10
                    ref10 = data
                Case 11
                    ref11 = data
                Case 12
                    ref12 = data
                Case 13
                    ref13 = data
                Case 14
                    ref14 = data
                Case 15
                    ref15 = data
            End Select
        End Sub

        ''' <summary>
        ''' Same mapping as ref for indices 0 to 7, and any other index gives 0.
        ''' </summary>
        Private Function pin(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return pin0
                Case 1
                    Return pin1
                Case 2
                    Return pin2
                Case 3
                    Return pin3
                Case 4
                    Return pin4
                Case 5
                    Return pin5
                Case 6
                    Return pin6
                Case 7
                    Return pin7
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' An index outside 0 to 7 is ignored without error.
        ''' </summary>
        Private Sub pin(ByVal index As Integer, ByRef data As Byte)
            Select Case index
                Case 0
                    pin0 = data
                Case 1
                    pin1 = data
                Case 2
                    pin2 = data
                Case 3
                    pin3 = data
                Case 4
                    pin4 = data
                Case 5
                    pin5 = data
                Case 6
                    pin6 = data
                Case 7
                    pin7 = data
            End Select
        End Sub

        ''' <summary>
        ''' Reads exactly indices 0 to ref_Size and 0 to pin_Size, so fromData's arrays must exist
        ''' and hold at least 16 and 8 bytes, or the read throws.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As Nprtbl) Implements Declare_UTILITY.IDeclareInterface(Of [Nprtbl]).FromManagedData
            For n As Integer = 0 To ref_Size
                ref(n, fromData.ref(n))
            Next
            For n As Integer = 0 To pin_Size
                pin(n, fromData.pin(n))
            Next
            npr = fromData.npr
        End Sub

        ''' <summary>
        ''' Loops over toData's own array lengths rather than the constants, so an initialized
        ''' target gets 16 and 8 bytes, any index past the field count gets 0 from the getters, and
        ''' arrays left as Nothing make GetLength throw.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Nprtbl) Implements Declare_UTILITY.IDeclareInterface(Of [Nprtbl]).ToManagedData
            For n As Integer = 0 To toData.ref.GetLength(0) - 1
                toData.ref(n) = ref(n)
            Next
            For n As Integer = 0 To toData.pin.GetLength(0) - 1
                toData.pin(n) = pin(n)
            Next
            toData.npr = npr
        End Sub
    End Structure
End Module
