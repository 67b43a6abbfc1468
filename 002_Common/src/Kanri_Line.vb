Option Strict Off
Option Explicit On 
''' <summary>
''' Holds one line-table record in two matching shapes: Kanri_Line keeps Dcode, Wid and dummy as
''' fixed-size arrays, while Kanri_Line_Declare spells each element out as its own named field.
''' ToManagedData copies the flat form into the array form. It walks the arrays of the target, and
''' for each index it reads the matching flat field through private read-only properties that map an
''' index to a field name. Array fields of a structure start as Nothing, so a Kanri_Line has no
''' storage for its elements until Initialize has been called.
''' </summary>
Public Module Kanri_Line_MODULE
	''' <summary>
	''' Array form of the line table: Kubun, 20 Short codes, 20 Integer widths and 4 padding bytes,
	''' so 4 + 40 + 80 + 4 = 128 bytes. Wid starts at offset 44, which is already on a 4-byte
	''' boundary, so no gap is inserted.
	''' </summary>
	Public Structure Kanri_Line
        Implements IFixedArrayInterface

		Dim Kubun As Integer
		<VBFixedArray(19)> Dim Dcode() As Short ''USERDEF Code&Wid
		<VBFixedArray(19)> Dim Wid() As Integer
		<VBFixedArray(3)> Dim dummy() As Byte
        ''' <summary>
        ''' Call before use. The bounds must match the VBFixedArray attributes above.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' ReDim takes an upper bound, not a count, so 19 gives 20 slots, indices 0 to 19,
            ' matching Dcode0 to Dcode19. ReDim without Preserve replaces the array, so calling
            ' Initialize again on a filled record resets every element to 0.
            ReDim Dcode(19)
            ReDim Wid(19)
            ReDim dummy(3)
        End Sub
    End Structure
    ''' <summary>
    ''' Flat form. The declaration order Kubun, Dcode0 to Dcode19, Wid0 to Wid19, dummy0 to dummy3
    ''' sets the byte order and must follow the array form.
    ''' </summary>
    Public Structure Kanri_Line_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Line)

        Dim Kubun As Integer

        ''' <summary>
        ''' Dcode0 to Dcode19 hold elements 0 to 19 of the array form, one field per index.
        ''' </summary>
        Dim Dcode0 As Short
        Dim Dcode1 As Short
        Dim Dcode2 As Short
        Dim Dcode3 As Short
        Dim Dcode4 As Short
        Dim Dcode5 As Short
        Dim Dcode6 As Short
        Dim Dcode7 As Short
        Dim Dcode8 As Short
        Dim Dcode9 As Short
        Dim Dcode10 As Short
        Dim Dcode11 As Short
        Dim Dcode12 As Short
        Dim Dcode13 As Short
        Dim Dcode14 As Short
        Dim Dcode15 As Short
        Dim Dcode16 As Short
        Dim Dcode17 As Short
        Dim Dcode18 As Short
        Dim Dcode19 As Short

        ''' <summary>
        ''' Indices outside 0 to 19 read as 0.
        ''' </summary>
        Private ReadOnly Property Dcode(ByVal index As Integer) As Short
            Get
                ' Each case returns the field whose suffix equals the index, so the Dcode(i) reads
                ' in ToManagedData reach Dcode0 to Dcode19 in order.
                Select Case index
                    Case 0 : Return Dcode0
                    Case 1 : Return Dcode1
                    Case 2 : Return Dcode2
                    Case 3 : Return Dcode3
                    Case 4 : Return Dcode4
                    Case 5 : Return Dcode5
                    Case 6 : Return Dcode6
                    Case 7 : Return Dcode7
                    Case 8 : Return Dcode8
                    Case 9 : Return Dcode9
                    Case 10 : Return Dcode10
                    Case 11 : Return Dcode11
                    Case 12 : Return Dcode12
                    Case 13 : Return Dcode13
                    Case 14 : Return Dcode14
                    Case 15 : Return Dcode15
                    Case 16 : Return Dcode16
                    Case 17 : Return Dcode17
                    Case 18 : Return Dcode18
                    Case 19 : Return Dcode19
                    Case Else : Return Nothing
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The Dcode property above holds no data, so Wid0 follows Dcode19 directly in the field
        ''' sequence.
        ''' </summary>
        Dim Wid0 As Integer
        Dim Wid1 As Integer
        Dim Wid2 As Integer
        Dim Wid3 As Integer
        Dim Wid4 As Integer
        Dim Wid5 As Integer
        Dim Wid6 As Integer
        Dim Wid7 As Integer
        Dim Wid8 As Integer
        Dim Wid9 As Integer
        Dim Wid10 As Integer
        Dim Wid11 As Integer
        Dim Wid12 As Integer
        Dim Wid13 As Integer
        Dim Wid14 As Integer
        Dim Wid15 As Integer
        Dim Wid16 As Integer
        Dim Wid17 As Integer
        Dim Wid18 As Integer
        Dim Wid19 As Integer

        ''' <summary>
        ''' Mirrors the Dcode property for Wid0 to Wid19. Case Else returns Nothing, which reads as
        ''' 0 for an Integer, so an index outside 0 to 19 yields 0.
        ''' </summary>
        Private ReadOnly Property Wid(ByVal index As Integer) As Integer
            Get
                Select Case index
                    Case 0 : Return Wid0
                    Case 1 : Return Wid1
                    Case 2 : Return Wid2
                    Case 3 : Return Wid3
                    Case 4 : Return Wid4
                    Case 5 : Return Wid5
                    Case 6 : Return Wid6
                    Case 7 : Return Wid7
                    Case 8 : Return Wid8
                    Case 9 : Return Wid9
                    Case 10 : Return Wid10
                    Case 11 : Return Wid11
                    Case 12 : Return Wid12
                    Case 13 : Return Wid13
                    Case 14 : Return Wid14
                    Case 15 : Return Wid15
                    Case 16 : Return Wid16
                    Case 17 : Return Wid17
                    Case 18 : Return Wid18
                    Case 19 : Return Wid19
                    Case Else : Return Nothing
                End Select
            End Get
        End Property

        Dim dummy0 As Byte
        Dim dummy1 As Byte
        Dim dummy2 As Byte
        Dim dummy3 As Byte

        ''' <summary>
        ''' Same index-to-field mapping for dummy0 to dummy3. Any other index reads as 0.
        ''' </summary>
        Private ReadOnly Property dummy(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return dummy0
                    Case 1 : Return dummy1
                    Case 2 : Return dummy2
                    Case 3 : Return dummy3
                    Case Else : Return Nothing
                End Select
            End Get
        End Property

        Public Sub FromManagedData(ByRef fromData As Kanri_Line) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Line).FromManagedData

        End Sub
        ''' <summary>
        ''' Loop bounds are taken from the arrays of toData, so Initialize must have run on it
        ''' first. Any slot past the flat fields receives 0.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Kanri_Line) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Line).ToManagedData


            toData.Kubun = Me.Kubun

            ' The count of copied elements follows the length of toData.Dcode. With the 20 slots
            ' from Initialize, every field is copied. If the array was resized to 10 slots, only
            ' Dcode0 to Dcode9 are copied and Dcode10 to Dcode19 are dropped.
            For i As Integer = 0 To toData.Dcode.GetLength(0) - 1
                toData.Dcode(i) = Me.Dcode(i)
            Next

            ' Wid gets the same treatment as Dcode, with its bound taken from toData.Wid.
            For i As Integer = 0 To toData.Wid.GetLength(0) - 1
                toData.Wid(i) = Me.Wid(i)
            Next

            ' Copies the four padding bytes as well, so the array form receives every byte of the
            ' flat form and not just the data fields.
            For i As Integer = 0 To toData.dummy.GetLength(0) - 1
                toData.dummy(i) = Me.dummy(i)
            Next
        End Sub
    End Structure
End Module
