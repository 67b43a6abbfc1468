' Defines two record shapes and a flat mirror of one of them. DRC_ERRDT holds a type code and five
' Double slots, which R reads and writes by index 0 to 4. DRC_ERRPR keeps two-element Integer
' arrays and a 2×2 grid that marshal as fixed inline blocks. DRC_ERRPR_Declare stores the same
' values as one Integer field per element, and FromManagedData and ToManagedData copy element by
' element between the two shapes. DRC_ERRPR must be Initialize'd first, because both copy methods
' take their loop bounds from its arrays' lengths.
Imports System.Runtime.InteropServices

Public Module DRC_ERRDT_MODULE
    ''' <summary>
    ''' The type code sits in TYP and the values in five Double slots. There are no arrays, so
    ''' Initialize has nothing to allocate.
    ''' </summary>
    Public Structure DRC_ERRDT
        Implements Common.IFixedArrayInterface

        Public TYP As Integer
        Public R0 As Double
        Public R1 As Double
        Public R2 As Double
        Public R3 As Double
        Public R4 As Double

        ''' <summary>
        ''' Returns the slot at index as Single, narrowing the stored Double. Any index outside 0 to
        ''' 4 returns 0 rather than raising an error.
        ''' </summary>
        Public Function R(ByVal index As Integer) As Single
            Select Case index
                Case 0 : Return CType(R0, Single)
                Case 1 : Return CType(R1, Single)
                Case 2 : Return CType(R2, Single)
                Case 3 : Return CType(R3, Single)
                Case 4 : Return CType(R4, Single)
                Case Else : Return 0
            End Select


        End Function

        ''' <summary>
        ''' This overload of R writes value into the slot at index, widening it to Double. An index
        ''' outside 0 to 4 is ignored and no slot changes; value is ByRef but never reassigned.
        ''' </summary>
        Public Sub R(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : R0 = value
                Case 1 : R1 = value
                Case 2 : R2 = value
                Case 3 : R3 = value
                Case 4 : R4 = value
            End Select


        End Sub

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
    End Structure 'DRC_ERRDT

    ''' <summary>
    ''' fg, cx, cy, sp and ep each hold two Integers and sg holds four as a 2×2 grid. A default
    ''' instance has every array as Nothing, so Initialize must run before the arrays are read or
    ''' copied.
    ''' </summary>
    Public Structure DRC_ERRPR
        Implements Common.IFixedArrayInterface

        <VBFixedArray(1)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public fg() As Integer
        <VBFixedArray(3)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public sg(,) As Integer

        <VBFixedArray(1)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1 + 1)> Public cx() As Integer
        <VBFixedArray(1)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1 + 1)> Public cy() As Integer
        <VBFixedArray(1)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1 + 1)> Public sp() As Integer
        <VBFixedArray(1)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1 + 1)> Public ep() As Integer

        Public pt As Integer

        ''' <summary>
        ''' Upper bound 1 gives two elements, and sg(1, 1) gives 2×2 = 4, matching SizeConst 4.
        ''' ReDim without Preserve means a repeat call replaces the arrays with fresh zeroed ones.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Me.fg(1)
            ReDim Me.sg(1, 1)

            ReDim Me.cx(1)
            ReDim Me.cy(1)

            ReDim Me.sp(1)
            ReDim Me.ep(1)

        End Sub
    End Structure 'DRC_ERRPR

    ''' <summary>
    ''' Each array element of DRC_ERRPR gets its own Integer field, with s00..s11 as sg's row-major
    ''' cells, so nothing needs allocating. The private accessors map an index to a field and are
    ''' called only by the two copy methods.
    ''' </summary>
    Public Structure DRC_ERRPR_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.DRC_ERRDT_MODULE.DRC_ERRPR)

        Public fg0 As Integer
        Public fg1 As Integer

        Public s00 As Integer
        Public s01 As Integer
        Public s10 As Integer
        Public s11 As Integer

        Public cx0 As Integer
        Public cx1 As Integer
        Public cy0 As Integer
        Public cy1 As Integer

        Public sp0 As Integer
        Public sp1 As Integer
        Public ep0 As Integer
        Public ep1 As Integer

        Public pt As Integer

        ''' <summary>
        ''' Indices 0 and 1 select the matching field, and any other index falls back to element 0
        ''' for both reads and writes. Setters take a ByRef Single and convert it to Integer with
        ''' CType.
        ''' </summary>
        Private Function fg(ByVal index As Integer) As Integer
            Select Case index
                Case 0 : Return fg0
                Case 1 : Return fg1
                Case Else : Return fg0
            End Select


        End Function

        Private Sub fg(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : fg0 = CType(value, Integer)
                Case 1 : fg1 = CType(value, Integer)
                Case Else : fg0 = CType(value, Integer)
            End Select

        End Sub

        ''' <summary>
        ''' An out-of-range index1 falls back to column 0 of its row, e.g. sg(1, 5) reads s10, while
        ''' an out-of-range index0 always reads s00.
        ''' </summary>
        Private Function sg(ByVal index0 As Integer, ByVal index1 As Integer) As Integer
            Select Case index0
                Case 0
                    Select Case index1
                        Case 0 : Return s00
                        Case 1 : Return s01
                        Case Else : Return s00
                    End Select

                Case 1
                    Select Case index1
                        Case 0 : Return s10
                        Case 1 : Return s11
                        Case Else : Return s10
                    End Select

                Case Else : Return s00
            End Select


        End Function

        ''' <summary>
        ''' Uses the same fallback cells as the reader, so sg(2, 0, v) overwrites s00.
        ''' </summary>
        Private Sub sg(ByVal index0 As Integer, ByVal index1 As Integer, ByRef value As Single)
            Select Case index0
                Case 0
                    Select Case index1
                        Case 0 : s00 = CType(value, Integer)
                        Case 1 : s01 = CType(value, Integer)
                        Case Else : s00 = CType(value, Integer)
                    End Select
                Case 1
                    Select Case index1
                        Case 0 : s10 = CType(value, Integer)
                        Case 1 : s11 = CType(value, Integer)
                        Case Else : s10 = CType(value, Integer)
                    End Select
                Case Else : s00 = CType(value, Integer)
            End Select


        End Sub

        Private Function cx(ByVal index As Integer) As Integer
            Select Case index
                Case 0 : Return cx0
                Case 1 : Return cx1
                Case Else : Return cx0
            End Select


        End Function

        Private Sub cx(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : cx0 = CType(value, Integer)
                Case 1 : cx1 = CType(value, Integer)
                Case Else : cx0 = CType(value, Integer)
            End Select


        End Sub

        Private Function cy(ByVal index As Integer) As Integer
            Select Case index
                Case 0 : Return cy0
                Case 1 : Return cy1
                Case Else : Return cy0
            End Select


        End Function

        Private Sub cy(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : cy0 = CType(value, Integer)
                Case 1 : cy1 = CType(value, Integer)
                Case Else : cy0 = CType(value, Integer)
            End Select


        End Sub
        Private Function sp(ByVal index As Integer) As Integer
            Select Case index
                Case 0 : Return sp0
                Case 1 : Return sp1
                Case Else : Return sp0
            End Select


        End Function

        Private Sub sp(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : sp0 = CType(value, Integer)
                Case 1 : sp1 = CType(value, Integer)
                Case Else : sp0 = CType(value, Integer)
            End Select


        End Sub

        Private Function ep(ByVal index As Integer) As Integer
            Select Case index
                Case 0 : Return ep0
                Case 1 : Return ep1
                Case Else : Return ep0
            End Select


        End Function

        Private Sub ep(ByVal index As Integer, ByRef value As Single)
            Select Case index
                Case 0 : ep0 = CType(value, Integer)
                Case 1 : ep1 = CType(value, Integer)
                Case Else : ep0 = CType(value, Integer)
            End Select


        End Sub


        ''' <summary>
        ''' Loop bounds come from fromData's arrays, so fromData must be Initialize'd or GetLength
        ''' fails on Nothing. Each Integer element reaches the ByRef Single setter through a
        ''' converted temporary. With two-element arrays every field is written once; a longer array
        ''' would send index 2 to Case Else and overwrite element 0.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As Common.DRC_ERRDT_MODULE.DRC_ERRPR) Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.DRC_ERRDT_MODULE.DRC_ERRPR).FromManagedData
            For ix0 As Integer = 0 To fromData.fg.GetLength(0) - 1
                Me.fg(ix0, fromData.fg(ix0))

            Next ix0

            For ix0 As Integer = 0 To fromData.sg.GetLength(0) - 1
                For ix1 As Integer = 0 To fromData.sg.GetLength(1) - 1
                    Me.sg(ix0, ix1, fromData.sg(ix0, ix1))

                Next ix1

            Next ix0

            For ix0 As Integer = 0 To fromData.cx.GetLength(0) - 1
                Me.cx(ix0, fromData.cx(ix0))

            Next ix0

            For ix0 As Integer = 0 To fromData.cy.GetLength(0) - 1
                Me.cy(ix0, fromData.cy(ix0))

            Next ix0

            For ix0 As Integer = 0 To fromData.sp.GetLength(0) - 1
                Me.sp(ix0, fromData.sp(ix0))

            Next ix0

            For ix0 As Integer = 0 To fromData.ep.GetLength(0) - 1
                Me.ep(ix0, fromData.ep(ix0))

            Next ix0


            Me.pt = fromData.pt
        End Sub

        ''' <summary>
        ''' Writes into toData's existing arrays in place, with bounds again taken from toData, so
        ''' toData must be Initialize'd. Because arrays are references, any other copy of toData
        ''' that shares those arrays sees the new values too.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Common.DRC_ERRDT_MODULE.DRC_ERRPR) Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.DRC_ERRDT_MODULE.DRC_ERRPR).ToManagedData
            For ix0 As Integer = 0 To toData.fg.GetLength(0) - 1
                toData.fg(ix0) = Me.fg(ix0)
            Next ix0

            For ix0 As Integer = 0 To toData.sg.GetLength(0) - 1
                For ix1 As Integer = 0 To toData.sg.GetLength(1) - 1
                    toData.sg(ix0, ix1) = Me.sg(ix0, ix1)
                Next ix1
            Next ix0

            For ix0 As Integer = 0 To toData.cx.GetLength(0) - 1
                toData.cx(ix0) = Me.cx(ix0)
            Next ix0

            For ix0 As Integer = 0 To toData.cy.GetLength(0) - 1
                toData.cy(ix0) = Me.cy(ix0)
            Next ix0

            For ix0 As Integer = 0 To toData.sp.GetLength(0) - 1
                toData.sp(ix0) = Me.sp(ix0)
            Next ix0

            For ix0 As Integer = 0 To toData.ep.GetLength(0) - 1
                toData.ep(ix0) = Me.ep(ix0)
            Next ix0

            toData.pt = Me.pt

        End Sub

    End Structure 'DRC_ERRPR_Declare

End Module 'DRC_ERRDT_MODULE
