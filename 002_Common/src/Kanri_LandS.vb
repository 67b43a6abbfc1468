' Kanri_LandS holds a record of one integer Kubun, a 100-byte Dcode block and a 24-byte dummy
' block, with the byte blocks kept as arrays that must be allocated before use.
' Kanri_LandS_Declare carries the same record as flat fields, one per byte, so its layout holds no
' array references and every byte has its own fixed place. ToManagedData moves data from the flat
' form into the array form. It copies Kubun, then walks the target's arrays and reads each byte
' through the private index properties. The target must have been through Initialize first,
' because the copy loops take their bounds from the target's arrays.
Option Strict Off
Option Explicit On 
Public Module Kanri_LandS_MODULE
	''' <summary>
	''' Fields declared with Dim in a Structure are Public. A new Kanri_LandS has Dcode and dummy
	''' equal to Nothing, and they exist only after Initialize runs.
	''' </summary>
	Public Structure Kanri_LandS
        Implements IFixedArrayInterface

		Dim Kubun As Integer
		''' <summary>
		''' VBFixedArray(99) gives the upper bound, not the count, so Dcode holds 100 bytes at
		''' indices 0 to 99, matching Dcode0 through Dcode99 in Kanri_LandS_Declare.
		''' </summary>
		<VBFixedArray(99)> Dim Dcode() As Byte 'USERDEF Code&Width
		''' <summary>
		''' The upper bound is 23, so this holds 24 bytes, matching dummy0 through dummy23. Together
		''' with Kubun and Dcode the fields add up to 4 + 100 + 24 = 128 bytes.
		''' </summary>
		<VBFixedArray(23)> Dim dummy() As Byte
        ''' <summary>
        ''' Allocates both arrays at their fixed lengths. Calling it again replaces them with new
        ''' zero-filled arrays and discards any bytes already stored, because ReDim without Preserve
        ''' does not keep contents.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' This bound must stay equal to the VBFixedArray value and to the number of DcodeN
            ' fields in the flat structure. If it is larger, ToManagedData reads indices past 99
            ' and gets zeros for them.
            ReDim Dcode(99)
            ReDim dummy(23)
        End Sub
    End Structure
    ''' <summary>
    ''' This is the flat twin of Kanri_LandS. Each array element is its own Byte field, declared in
    ''' the same order as the original's members: Kubun, then the Dcode bytes, then the dummy bytes.
    ''' </summary>
    Public Structure Kanri_LandS_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandS)

        Dim Kubun As Integer
        ''' <summary>
        ''' Dcode0 to Dcode99 stand for indices 0 to 99 of Kanri_LandS.Dcode. Adding or removing one
        ''' means changing the VBFixedArray bound, Initialize and the Select Case below together.
        ''' </summary>
        Dim Dcode0 As Byte
        Dim Dcode1 As Byte
        Dim Dcode2 As Byte
        Dim Dcode3 As Byte
        Dim Dcode4 As Byte
        Dim Dcode5 As Byte
        Dim Dcode6 As Byte
        Dim Dcode7 As Byte
        Dim Dcode8 As Byte
        Dim Dcode9 As Byte
        Dim Dcode10 As Byte
        Dim Dcode11 As Byte
        Dim Dcode12 As Byte
        Dim Dcode13 As Byte
        Dim Dcode14 As Byte
        Dim Dcode15 As Byte
        Dim Dcode16 As Byte
        Dim Dcode17 As Byte
        Dim Dcode18 As Byte
        Dim Dcode19 As Byte
        Dim Dcode20 As Byte
        Dim Dcode21 As Byte
        Dim Dcode22 As Byte
        Dim Dcode23 As Byte
        Dim Dcode24 As Byte
        Dim Dcode25 As Byte
        Dim Dcode26 As Byte
        Dim Dcode27 As Byte
        Dim Dcode28 As Byte
        Dim Dcode29 As Byte
        Dim Dcode30 As Byte
        Dim Dcode31 As Byte
        Dim Dcode32 As Byte
        Dim Dcode33 As Byte
        Dim Dcode34 As Byte
        Dim Dcode35 As Byte
        Dim Dcode36 As Byte
        Dim Dcode37 As Byte
        Dim Dcode38 As Byte
        Dim Dcode39 As Byte
        Dim Dcode40 As Byte
        Dim Dcode41 As Byte
        Dim Dcode42 As Byte
        Dim Dcode43 As Byte
        Dim Dcode44 As Byte
        Dim Dcode45 As Byte
        Dim Dcode46 As Byte
        Dim Dcode47 As Byte
        Dim Dcode48 As Byte
        Dim Dcode49 As Byte
        Dim Dcode50 As Byte
        Dim Dcode51 As Byte
        Dim Dcode52 As Byte
        Dim Dcode53 As Byte
        Dim Dcode54 As Byte
        Dim Dcode55 As Byte
        Dim Dcode56 As Byte
        Dim Dcode57 As Byte
        Dim Dcode58 As Byte
        Dim Dcode59 As Byte
        Dim Dcode60 As Byte
        Dim Dcode61 As Byte
        Dim Dcode62 As Byte
        Dim Dcode63 As Byte
        Dim Dcode64 As Byte
        Dim Dcode65 As Byte
        Dim Dcode66 As Byte
        Dim Dcode67 As Byte
        Dim Dcode68 As Byte
        Dim Dcode69 As Byte
        Dim Dcode70 As Byte
        Dim Dcode71 As Byte
        Dim Dcode72 As Byte
        Dim Dcode73 As Byte
        Dim Dcode74 As Byte
        Dim Dcode75 As Byte
        Dim Dcode76 As Byte
        Dim Dcode77 As Byte
        Dim Dcode78 As Byte
        Dim Dcode79 As Byte
        Dim Dcode80 As Byte
        Dim Dcode81 As Byte
        Dim Dcode82 As Byte
        Dim Dcode83 As Byte
        Dim Dcode84 As Byte
        Dim Dcode85 As Byte
        Dim Dcode86 As Byte
        Dim Dcode87 As Byte
        Dim Dcode88 As Byte
        Dim Dcode89 As Byte
        Dim Dcode90 As Byte
        Dim Dcode91 As Byte
        Dim Dcode92 As Byte
        Dim Dcode93 As Byte
        Dim Dcode94 As Byte
        Dim Dcode95 As Byte
        Dim Dcode96 As Byte
        Dim Dcode97 As Byte
        Dim Dcode98 As Byte
        Dim Dcode99 As Byte

        ''' <summary>
        ''' Gives indexed read access to the 100 flat fields so that ToManagedData can copy them in
        ''' a loop. Because it is private and read-only, code outside the structure reads or writes
        ''' the DcodeN fields directly.
        ''' </summary>
        Private ReadOnly Property Dcode(ByVal index As Integer) As Byte
            Get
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
                    Case 20 : Return Dcode20
                    Case 21 : Return Dcode21
                    Case 22 : Return Dcode22
                    Case 23 : Return Dcode23
                    Case 24 : Return Dcode24
                    Case 25 : Return Dcode25
                    Case 26 : Return Dcode26
                    Case 27 : Return Dcode27
                    Case 28 : Return Dcode28
                    Case 29 : Return Dcode29
                    Case 30 : Return Dcode30
                    Case 31 : Return Dcode31
                    Case 32 : Return Dcode32
                    Case 33 : Return Dcode33
                    Case 34 : Return Dcode34
                    Case 35 : Return Dcode35
                    Case 36 : Return Dcode36
                    Case 37 : Return Dcode37
                    Case 38 : Return Dcode38
                    Case 39 : Return Dcode39
                    Case 40 : Return Dcode40
                    Case 41 : Return Dcode41
                    Case 42 : Return Dcode42
                    Case 43 : Return Dcode43
                    Case 44 : Return Dcode44
                    Case 45 : Return Dcode45
                    Case 46 : Return Dcode46
                    Case 47 : Return Dcode47
                    Case 48 : Return Dcode48
                    Case 49 : Return Dcode49
                    Case 50 : Return Dcode50
                    Case 51 : Return Dcode51
                    Case 52 : Return Dcode52
                    Case 53 : Return Dcode53
                    Case 54 : Return Dcode54
                    Case 55 : Return Dcode55
                    Case 56 : Return Dcode56
                    Case 57 : Return Dcode57
                    Case 58 : Return Dcode58
                    Case 59 : Return Dcode59
                    Case 60 : Return Dcode60
                    Case 61 : Return Dcode61
                    Case 62 : Return Dcode62
                    Case 63 : Return Dcode63
                    Case 64 : Return Dcode64
                    Case 65 : Return Dcode65
                    Case 66 : Return Dcode66
                    Case 67 : Return Dcode67
                    Case 68 : Return Dcode68
                    Case 69 : Return Dcode69
                    Case 70 : Return Dcode70
                    Case 71 : Return Dcode71
                    Case 72 : Return Dcode72
                    Case 73 : Return Dcode73
                    Case 74 : Return Dcode74
                    Case 75 : Return Dcode75
                    Case 76 : Return Dcode76
                    Case 77 : Return Dcode77
                    Case 78 : Return Dcode78
                    Case 79 : Return Dcode79
                    Case 80 : Return Dcode80
                    Case 81 : Return Dcode81
                    Case 82 : Return Dcode82
                    Case 83 : Return Dcode83
                    Case 84 : Return Dcode84
                    Case 85 : Return Dcode85
                    Case 86 : Return Dcode86
                    Case 87 : Return Dcode87
                    Case 88 : Return Dcode88
                    Case 89 : Return Dcode89
                    Case 90 : Return Dcode90
                    Case 91 : Return Dcode91
                    Case 92 : Return Dcode92
                    Case 93 : Return Dcode93
                    Case 94 : Return Dcode94
                    Case 95 : Return Dcode95
                    Case 96 : Return Dcode96
                    Case 97 : Return Dcode97
                    Case 98 : Return Dcode98
                    Case 99 : Return Dcode99
                    ' Any index outside 0 to 99 returns Nothing, which is 0 for Byte. An over-long
                    ' target array is therefore padded with zeros instead of raising an error; for
                    ' example, index 100 yields 0.
                    Case Else : Return Nothing
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The property above adds no storage, so the field order is Kubun, Dcode0 to Dcode99, then
        ''' dummy0 to dummy23.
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
        ''' Uses the same index-to-field mapping for the 24 dummy bytes. Since it is private,
        ''' ToManagedData is its only caller here.
        ''' </summary>
        Private ReadOnly Property dummy(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return dummy0
                    Case 1 : Return dummy1
                    Case 2 : Return dummy2
                    Case 3 : Return dummy3
                    Case 4 : Return dummy4
                    Case 5 : Return dummy5
                    Case 6 : Return dummy6
                    Case 7 : Return dummy7
                    Case 8 : Return dummy8
                    Case 9 : Return dummy9
                    Case 10 : Return dummy10
                    Case 11 : Return dummy11
                    Case 12 : Return dummy12
                    Case 13 : Return dummy13
                    Case 14 : Return dummy14
                    Case 15 : Return dummy15
                    Case 16 : Return dummy16
                    Case 17 : Return dummy17
                    Case 18 : Return dummy18
                    Case 19 : Return dummy19
                    Case 20 : Return dummy20
                    Case 21 : Return dummy21
                    Case 22 : Return dummy22
                    Case 23 : Return dummy23
                    Case Else : Return Nothing
                End Select
            End Get
        End Property

        Public Sub FromManagedData(ByRef fromData As Kanri_LandS) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandS).FromManagedData

        End Sub

        ''' <summary>
        ''' Copies the flat record into toData, which must already be initialized. If Dcode or dummy
        ''' is still Nothing, GetLength throws a NullReferenceException before any byte is copied.
        ''' Kubun is written before that point, so a failing call still leaves toData.Kubun changed.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Kanri_LandS) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandS).ToManagedData

            toData.Kubun = Me.Kubun

            ' The bound comes from the target array, not from the 100 flat fields. After
            ' Initialize it is 100 - 1 = 99, so i runs from 0 to 99 and maps Dcode(i) onto Dcode0
            ' through Dcode99.
            For i As Integer = 0 To toData.Dcode.GetLength(0) - 1
                toData.Dcode(i) = Me.Dcode(i)
            Next
            ' The padding bytes follow the same pattern: GetLength(0) is 24 after Initialize, so i
            ' runs from 0 to 23.
            For i As Integer = 0 To toData.dummy.GetLength(0) - 1
                toData.dummy(i) = Me.dummy(i)
            Next
        End Sub
    End Structure
End Module
