Option Strict Off
Option Explicit On
''' <summary>
''' The module pairs two forms of one record: Kanri_LandD keeps Dcode and dummy as arrays, and
''' Kanri_LandD_Declare keeps every element as its own field; ToManagedData in the flat form copies
''' each value across into the array form.
''' </summary>
Public Module Kanri_LandD_MODULE

    '　地震名称

    '****** 地震名称１ 【１-25】             最大５０個 64対応のため 10/3/18 
    Public Structure Kanri_LandD
        Implements IFixedArrayInterface
        ''' <summary>
        ''' The fields add up to 128 bytes: 4 for Kubun, 100 for fifty Short Dcode values and 24 for
        ''' dummy.
        ''' </summary>
        Public Kubun As Integer
        ''' <summary>
        ''' An upper bound of 49 gives 50 Short elements of two bytes each. Because Dcode starts at
        ''' byte 4, every Short sits on an even offset.
        ''' </summary>
        <VBFixedArray(49)> Public Dcode() As Short
        ''' <summary>
        ''' The Dcode array ends at byte 103, so these 24 bytes fill offsets 104 to 127 and bring
        ''' the record to 128 bytes.
        ''' </summary>
        <VBFixedArray(23)> Public dummy() As Byte

        ''' <summary>
        ''' This must run before ToManagedData, which calls GetLength on Dcode and dummy. ReDim
        ''' zeroes every element and discards earlier contents.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' The bound 49 must match VBFixedArray(49), so the array has the same 50 elements that
            ' the flat form holds as Dcode0 to Dcode49.
            ReDim Dcode(49)
            ' The bound 23 must match VBFixedArray(23), giving 24 elements to pair with dummy0 to
            ' dummy23 in the flat form.
            ReDim dummy(23)
        End Sub
    End Structure

    ''' <summary>
    ''' In the flat form the field order must stay as Dcode0 to Dcode49, then dummy0 to dummy23.
    ''' Moving a field changes the offsets of everything after it.
    ''' </summary>
    Public Structure Kanri_LandD_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandD)

        ''' <summary>
        ''' Kubun comes first and takes bytes 0 to 3, so Dcode0 starts at offset 4, as Dcode does in
        ''' the array form.
        ''' </summary>
        Dim Kubun As Integer
        ''' <summary>
        ''' Each DcodeK sits at byte 4 + 2 × K. For example, Dcode10 is at offset 24 and Dcode49 is
        ''' at offset 102, so the Short block ends at byte 103.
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
        Dim Dcode20 As Short
        Dim Dcode21 As Short
        Dim Dcode22 As Short
        Dim Dcode23 As Short
        Dim Dcode24 As Short
        Dim Dcode25 As Short
        Dim Dcode26 As Short
        Dim Dcode27 As Short
        Dim Dcode28 As Short
        Dim Dcode29 As Short
        Dim Dcode30 As Short
        Dim Dcode31 As Short
        Dim Dcode32 As Short
        Dim Dcode33 As Short
        Dim Dcode34 As Short
        Dim Dcode35 As Short
        Dim Dcode36 As Short
        Dim Dcode37 As Short
        Dim Dcode38 As Short
        Dim Dcode39 As Short
        Dim Dcode40 As Short
        Dim Dcode41 As Short
        Dim Dcode42 As Short
        Dim Dcode43 As Short
        Dim Dcode44 As Short
        Dim Dcode45 As Short
        Dim Dcode46 As Short
        Dim Dcode47 As Short
        Dim Dcode48 As Short
        Dim Dcode49 As Short
        ''' <summary>
        ''' The dummy block starts at byte 104, directly after Dcode49. Each dummyK sits at 104 + K,
        ''' so dummy23 is at 127, the last byte of the 128.
        ''' </summary>
        Dim dummy0 As Byte
        Dim dummy1 As Byte
        Dim dummy2 As Byte
        Dim dummy3 As Byte
        Dim dummy4 As Byte
        Dim dummy5 As Byte
        Dim dummy6 As Byte
        Dim dummy7 As Byte
        Dim dummy8 As Byte
        Dim dummy9 As Byte
        Dim dummy10 As Byte
        Dim dummy11 As Byte
        Dim dummy12 As Byte
        Dim dummy13 As Byte
        Dim dummy14 As Byte
        Dim dummy15 As Byte
        Dim dummy16 As Byte
        Dim dummy17 As Byte
        Dim dummy18 As Byte
        Dim dummy19 As Byte
        Dim dummy20 As Byte
        Dim dummy21 As Byte
        Dim dummy22 As Byte
        Dim dummy23 As Byte

        ''' <summary>
        ''' It returns Short, matching the fields, so values copy without conversion, including
        ''' negative ones. An index outside 0 to 49 returns 0.
        ''' </summary>
        Private Function Dcode(ByVal index As Integer) As Short
            ' Separate fields cannot be indexed, so each index is mapped by hand to the field with
            ' the same number. For example, index 7 returns Dcode7. Adding or removing a field
            ' means changing this table as well.
            Select Case index
                Case 0
                    Return Dcode0
                Case 1
                    Return Dcode1
                Case 2
                    Return Dcode2
                Case 3
                    Return Dcode3
                Case 4
                    Return Dcode4
                Case 5
                    Return Dcode5
                Case 6
                    Return Dcode6
                Case 7
                    Return Dcode7
                Case 8
                    Return Dcode8
                Case 9
                    Return Dcode9
                Case 10
                    Return Dcode10
                Case 11
                    Return Dcode11
                Case 12
                    Return Dcode12
                Case 13
                    Return Dcode13
                Case 14
                    Return Dcode14
                Case 15
                    Return Dcode15
                Case 16
                    Return Dcode16
                Case 17
                    Return Dcode17
                Case 18
                    Return Dcode18
                Case 19
                    Return Dcode19
                Case 20
                    Return Dcode20
                Case 21
                    Return Dcode21
                Case 22
                    Return Dcode22
                Case 23
                    Return Dcode23
                Case 24
                    Return Dcode24
                Case 25
                    Return Dcode25
                Case 26
                    Return Dcode26
                Case 27
                    Return Dcode27
                Case 28
                    Return Dcode28
                Case 29
                    Return Dcode29
                Case 30
                    Return Dcode30
                Case 31
                    Return Dcode31
                Case 32
                    Return Dcode32
                Case 33
                    Return Dcode33
                Case 34
                    Return Dcode34
                Case 35
                    Return Dcode35
                Case 36
                    Return Dcode36
                Case 37
                    Return Dcode37
                Case 38
                    Return Dcode38
                Case 39
                    Return Dcode39
                Case 40
                    Return Dcode40
                Case 41
                    Return Dcode41
                Case 42
                    Return Dcode42
                Case 43
                    Return Dcode43
                Case 44
                    Return Dcode44
                Case 45
                    Return Dcode45
                Case 46
                    Return Dcode46
                Case 47
                    Return Dcode47
                Case 48
                    Return Dcode48
                Case 49
                    Return Dcode49
                Case Else
                    ' ERROR
            End Select
        End Function

        ''' <summary>
        ''' Any index above 23 reaches Case Else with no Return and gives 0.
        ''' </summary>
        Private Function dummy(ByVal index As Integer) As Byte
            ' A negative index also falls through to Case Else and gives 0, the same as an index
            ' above 23.
            Select Case index
                Case 0
                    Return dummy0
                Case 1
                    Return dummy1
                Case 2
                    Return dummy2
                Case 3
                    Return dummy3
                Case 4
                    Return dummy4
                Case 5
                    Return dummy5
                Case 6
                    Return dummy6
                Case 7
                    Return dummy7
                Case 8
                    Return dummy8
                Case 9
                    Return dummy9
                Case 10
                    Return dummy10
                Case 11
                    Return dummy11
                Case 12
                    Return dummy12
                Case 13
                    Return dummy13
                Case 14
                    Return dummy14
                Case 15
                    Return dummy15
                Case 16
                    Return dummy16
                Case 17
                    Return dummy17
                Case 18
                    Return dummy18
                Case 19
                    Return dummy19
                Case 20
                    Return dummy20
                Case 21
                    Return dummy21
                Case 22
                    Return dummy22
                Case 23
                    Return dummy23
                Case Else
                    ' ERROR
            End Select
        End Function

        Public Sub FromManagedData(ByRef fromData As Kanri_LandD) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandD).FromManagedData

        End Sub

        ''' <summary>
        ''' The loop bounds come from toData's arrays, so toData must already be initialized. After
        ''' Initialize, a runs from 0 to 49 and b from 0 to 23.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Kanri_LandD) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandD).ToManagedData
            ' a indexes Dcode and b indexes dummy. Both loops take their bounds from toData's
            ' arrays, not from the field count of this structure.
            Dim a As Integer
            Dim b As Integer

            ' Kubun is a single value in both forms, so it copies straight across. toData is
            ' passed ByRef, so this write reaches the caller's structure rather than a copy.
            toData.Kubun = Kubun
            ' GetLength(0) - 1 is 49 after Initialize, so this loop covers all 50 fields. If
            ' toData.Dcode had been resized larger, the extra indices would read 0 from the Case
            ' Else branch.
            For a = 0 To toData.Dcode.GetLength(0) - 1
                ' On the right, Dcode(a) is this structure's private function, because the flat
                ' form has no Dcode array. On the left, it is the element of toData's array. For
                ' example, with a = 3, the value of Dcode3 is stored in toData.Dcode(3).
                toData.Dcode(a) = Dcode(a)
            Next a
            ' The dummy bytes are copied in their own loop after the Shorts. Its bound is 23 after
            ' Initialize, which matches dummy0 to dummy23.
            For b = 0 To toData.dummy.GetLength(0) - 1
                ' The private dummy function reads field dummyB. For example, with b = 0, the
                ' value of dummy0 goes into toData.dummy(0).
                toData.dummy(b) = dummy(b)
            Next b
        End Sub

    End Structure
End Module
