''' <summary>
''' Holds a pin-change record in two shapes. PinChgtbl2 keeps its bytes in arrays (16 for ref, 8
''' each for PN1 and pn2) plus two integers. PinChgtbl2_Declare keeps the same values as separate
''' fields in the same order. FromManagedData copies an array-based record into the flat one and
''' ToManagedData copies it back, element by element through private indexed properties. Both read
''' or write the arrays of the PinChgtbl2 argument, so that record must have gone through Initialize
''' first.
''' </summary>
Public Module PinChgtbl2_MODULE
Public Structure PinChgtbl2
    Implements IFixedArrayInterface
    ''' <summary>
    ''' VBFixedArray(15) gives bounds 0 to 15, so ref holds 16 bytes; the 7 below gives 8 bytes.
    ''' </summary>
    <VBFixedArray(15)> Dim [ref]() As Byte
    <VBFixedArray(7)> Dim PN1() As Byte
    Dim ln1 As Integer
    <VBFixedArray(7)> Dim pn2() As Byte
    Dim ln2 As Integer

    ''' <summary>
    ''' Allocates the three arrays; until this runs they are Nothing, and both copy methods of
    ''' PinChgtbl2_Declare fail when they take their lengths.
    ''' </summary>
    Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim [ref](15)
        ReDim PN1(7)
        ReDim pn2(7)
    End Sub
End Structure
''' <summary>
''' Flat counterpart of PinChgtbl2, with each array element stored inline as its own field, so a
''' value of this structure carries no array references.
''' </summary>
Public Structure PinChgtbl2_Declare
    Implements Declare_UTILITY.IDeclareInterface(Of PinChgtbl2)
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
    ''' <summary>
    ''' Maps an index to one of ref0 to ref15; an index outside 0 to 15 reads as 0, and a write to
    ''' it is dropped without error.
    ''' </summary>
    Private Property ref(ByVal index As Integer) As Byte
        Get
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
            Return 0
        End Get
        Set(ByVal value As Byte)
            Select Case index
                Case 0 : ref0 = value
                Case 1 : ref1 = value
                Case 2 : ref2 = value
                Case 3 : ref3 = value
                Case 4 : ref4 = value
                Case 5 : ref5 = value
                Case 6 : ref6 = value
                Case 7 : ref7 = value
                Case 8 : ref8 = value
                Case 9 : ref9 = value
                Case 10 : ref10 = value
                Case 11 : ref11 = value
                Case 12 : ref12 = value
                Case 13 : ref13 = value
                Case 14 : ref14 = value
                Case 15 : ref15 = value
            End Select
        End Set
    End Property
    Public PN1_0 As Byte
    Public PN1_1 As Byte
    Public PN1_2 As Byte
    Public PN1_3 As Byte
    Public PN1_4 As Byte
    Public PN1_5 As Byte
    Public PN1_6 As Byte
    Public PN1_7 As Byte
    ''' <summary>
    ''' Same mapping for PN1_0 to PN1_7, with the same behaviour for indexes outside 0 to 7.
    ''' </summary>
    Private Property PN1(ByVal index As Integer) As Byte
        Get
            Select Case index
                Case 0 : Return PN1_0
                Case 1 : Return PN1_1
                Case 2 : Return PN1_2
                Case 3 : Return PN1_3
                Case 4 : Return PN1_4
                Case 5 : Return PN1_5
                Case 6 : Return PN1_6
                Case 7 : Return PN1_7
            End Select
            Return 0
        End Get
        Set(ByVal value As Byte)
            Select Case index
                Case 0 : PN1_0 = value
                Case 1 : PN1_1 = value
                Case 2 : PN1_2 = value
                Case 3 : PN1_3 = value
                Case 4 : PN1_4 = value
                Case 5 : PN1_5 = value
                Case 6 : PN1_6 = value
                Case 7 : PN1_7 = value
            End Select
        End Set
    End Property 'PN1
    Public ln1 As Integer
    Public pn2_0 As Byte
    Public pn2_1 As Byte
    Public pn2_2 As Byte
    Public pn2_3 As Byte
    Public pn2_4 As Byte
    Public pn2_5 As Byte
    Public pn2_6 As Byte
    Public pn2_7 As Byte
    ''' <summary>
    ''' Same mapping for pn2_0 to pn2_7.
    ''' </summary>
    Private Property pn2(ByVal index As Integer) As Byte
        Get
            Select Case index
                Case 0 : Return pn2_0
                Case 1 : Return pn2_1
                Case 2 : Return pn2_2
                Case 3 : Return pn2_3
                Case 4 : Return pn2_4
                Case 5 : Return pn2_5
                Case 6 : Return pn2_6
                Case 7 : Return pn2_7
            End Select
            Return 0
        End Get
        Set(ByVal value As Byte)
            Select Case index
                Case 0 : pn2_0 = value
                Case 1 : pn2_1 = value
                Case 2 : pn2_2 = value
                Case 3 : pn2_3 = value
                Case 4 : pn2_4 = value
                Case 5 : pn2_5 = value
                Case 6 : pn2_6 = value
                Case 7 : pn2_7 = value
            End Select
        End Set
    End Property
    Public ln2 As Integer

    ''' <summary>
    ''' Loop bounds come from fromData's arrays, not from this structure. With the 16- and 8-element
    ''' arrays that Initialize creates, every field is filled. Extra elements in a longer array are
    ''' dropped by the setters, and fields past the end of a shorter array keep their previous
    ''' values.
    ''' </summary>
    Public Sub FromManagedData(ByRef fromData As PinChgtbl2) Implements IDeclareInterface(Of PinChgtbl2).FromManagedData
        For I As Integer = 0 To fromData.ref.GetLength(0) - 1
            ref(I) = fromData.ref(I)
        Next
        For I As Integer = 0 To fromData.PN1.GetLength(0) - 1
            PN1(I) = fromData.PN1(I)
        Next
        ln1 = fromData.ln1
        For I As Integer = 0 To fromData.pn2.GetLength(0) - 1
            pn2(I) = fromData.pn2(I)
        Next
        ln2 = fromData.ln2
    End Sub

    ''' <summary>
    ''' Fills toData's existing arrays rather than creating new ones; an array longer than the field
    ''' count gets 0 in its extra elements because the getters return 0 out of range.
    ''' </summary>
    Public Sub ToManagedData(ByRef toData As PinChgtbl2) Implements IDeclareInterface(Of PinChgtbl2).ToManagedData
        For I As Integer = 0 To toData.ref.GetLength(0) - 1
            toData.ref(I) = ref(I)
        Next
        For I As Integer = 0 To toData.PN1.GetLength(0) - 1
            toData.PN1(I) = PN1(I)
        Next
        toData.ln1 = ln1
        For I As Integer = 0 To toData.pn2.GetLength(0) - 1
            toData.pn2(I) = pn2(I)
        Next
        toData.ln2 = ln2
    End Sub

End Structure
End Module
