' Defines a record made of an Integer Kubun, a 102-byte array visibl, a 2-byte array dummy1 and a
' 5-element Integer array dummy2. A flat twin, Kanri_Kasi_Declare, spells every element out as its
' own field. ToManagedData on the flat form copies Kubun and then fills the three arrays of a
' Kanri_Kasi one index at a time, through functions that turn an index into a field.
' Kanri_Kasi.Initialize, or some other allocation, must come first, because the copy loops size
' themselves from the target arrays. The field sizes add up to 128 bytes: 4 + 102 + 2 + 5 × 4.
Option Strict Off
Option Explicit On
Public Module Kanri_Kasi_MODULE

    '　加振_プレイバックモード

    '****** 再生加振条件設定（再生モードから設定変更時） 1962 → 1896 リリースのため一旦戻し(8/27) 
    Public Structure Kanri_Kasi
        Implements IFixedArrayInterface
        ''' <summary>
        ''' Copied as is from the flat form's Kubun field.
        ''' </summary>
        Public Kubun As Integer
        ''' <summary>
        ''' Upper bound 101 means 102 elements at indexes 0 to 101, matching the flat fields visibl0
        ''' to visibl101.
        ''' </summary>
        <VBFixedArray(101)> Public visibl() As Byte
        ''' <summary>
        ''' Two bytes at indexes 0 and 1. The sizes before dummy2 total 4 + 102 + 2 = 108, which is
        ''' a multiple of 4, so the Integers that follow begin on a 4-byte boundary.
        ''' </summary>
        <VBFixedArray(1)> Public dummy1() As Byte
        ''' <summary>
        ''' Five Integers at indexes 0 to 4, 20 bytes in all. They are copied as Integers, not
        ''' bytes.
        ''' </summary>
        <VBFixedArray(4)> Public dummy2() As Integer

        ''' <summary>
        ''' Allocates the three arrays to 102, 2 and 5 elements, matching their attributes. ReDim
        ''' without Preserve clears any values already there.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim visibl(101)
            ReDim dummy1(1)
            ReDim dummy2(4)
        End Sub
    End Structure

    ''' <summary>
    ''' Flat copy of Kanri_Kasi: each array element is its own field, laid out in the same order as
    ''' the arrays.
    ''' </summary>
    Public Structure Kanri_Kasi_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kasi)

        Dim Kubun As Integer
        ''' <summary>
        ''' visibl0 to visibl101 hold visibl(0) to visibl(101); the number is the index.
        ''' </summary>
        Dim visibl0 As Byte
        Dim visibl1 As Byte
        Dim visibl2 As Byte
        Dim visibl3 As Byte
        Dim visibl4 As Byte
        Dim visibl5 As Byte
        Dim visibl6 As Byte
        Dim visibl7 As Byte
        Dim visibl8 As Byte
        Dim visibl9 As Byte
        Dim visibl10 As Byte
        Dim visibl11 As Byte
        Dim visibl12 As Byte
        Dim visibl13 As Byte
        Dim visibl14 As Byte
        Dim visibl15 As Byte
        Dim visibl16 As Byte
        Dim visibl17 As Byte
        Dim visibl18 As Byte
        Dim visibl19 As Byte
        Dim visibl20 As Byte
        Dim visibl21 As Byte
        Dim visibl22 As Byte
        Dim visibl23 As Byte
        Dim visibl24 As Byte
        Dim visibl25 As Byte
        Dim visibl26 As Byte
        Dim visibl27 As Byte
        Dim visibl28 As Byte
        Dim visibl29 As Byte
        Dim visibl30 As Byte
        Dim visibl31 As Byte
        Dim visibl32 As Byte
        Dim visibl33 As Byte
        Dim visibl34 As Byte
        Dim visibl35 As Byte
        Dim visibl36 As Byte
        Dim visibl37 As Byte
        Dim visibl38 As Byte
        Dim visibl39 As Byte
        Dim visibl40 As Byte
        Dim visibl41 As Byte
        Dim visibl42 As Byte
        Dim visibl43 As Byte
        Dim visibl44 As Byte
        Dim visibl45 As Byte
        Dim visibl46 As Byte
        Dim visibl47 As Byte
        Dim visibl48 As Byte
        Dim visibl49 As Byte
        Dim visibl50 As Byte
        Dim visibl51 As Byte
        Dim visibl52 As Byte
        Dim visibl53 As Byte
        Dim visibl54 As Byte
        Dim visibl55 As Byte
        Dim visibl56 As Byte
        Dim visibl57 As Byte
        Dim visibl58 As Byte
        Dim visibl59 As Byte
        Dim visibl60 As Byte
        Dim visibl61 As Byte
        Dim visibl62 As Byte
        Dim visibl63 As Byte
        Dim visibl64 As Byte
        Dim visibl65 As Byte
        Dim visibl66 As Byte
        Dim visibl67 As Byte
        Dim visibl68 As Byte
        Dim visibl69 As Byte
        Dim visibl70 As Byte
        Dim visibl71 As Byte
        Dim visibl72 As Byte
        Dim visibl73 As Byte
        Dim visibl74 As Byte
        Dim visibl75 As Byte
        Dim visibl76 As Byte
        Dim visibl77 As Byte
        Dim visibl78 As Byte
        Dim visibl79 As Byte
        Dim visibl80 As Byte
        Dim visibl81 As Byte
        Dim visibl82 As Byte
        Dim visibl83 As Byte
        Dim visibl84 As Byte
        Dim visibl85 As Byte
        Dim visibl86 As Byte
        Dim visibl87 As Byte
        Dim visibl88 As Byte
        Dim visibl89 As Byte
        Dim visibl90 As Byte
        Dim visibl91 As Byte
        Dim visibl92 As Byte
        Dim visibl93 As Byte
        Dim visibl94 As Byte
        Dim visibl95 As Byte
        Dim visibl96 As Byte
        Dim visibl97 As Byte
        Dim visibl98 As Byte
        Dim visibl99 As Byte
        Dim visibl100 As Byte
        Dim visibl101 As Byte
        ''' <summary>
        ''' dummy10 and dummy11 are dummy1(0) and dummy1(1). The name is the array name followed by
        ''' the index, not elements ten and eleven of some other array.
        ''' </summary>
        Dim dummy10 As Byte
        Dim dummy11 As Byte
        ''' <summary>
        ''' dummy20 to dummy24 are dummy2(0) to dummy2(4), again array name plus index, and they are
        ''' Integers, not bytes.
        ''' </summary>
        Dim dummy20 As Integer
        Dim dummy21 As Integer
        Dim dummy22 As Integer
        Dim dummy23 As Integer
        Dim dummy24 As Integer

        ''' <summary>
        ''' Select Case from index to field; for example, index 101 returns visibl101 and index 0
        ''' returns visibl0. ToManagedData calls it once per element of the target array.
        ''' </summary>
        Private Function visibl(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return visibl0
                Case 1
                    Return visibl1
                Case 2
                    Return visibl2
                Case 3
                    Return visibl3
                Case 4
                    Return visibl4
                Case 5
                    Return visibl5
                Case 6
                    Return visibl6
                Case 7
                    Return visibl7
                Case 8
                    Return visibl8
                Case 9
                    Return visibl9
                Case 10
                    Return visibl10
                Case 11
                    Return visibl11
                Case 12
                    Return visibl12
                Case 13
                    Return visibl13
                Case 14
                    Return visibl14
                Case 15
                    Return visibl15
                Case 16
                    Return visibl16
                Case 17
                    Return visibl17
                Case 18
                    Return visibl18
                Case 19
                    Return visibl19
                Case 20
                    Return visibl20
                Case 21
                    Return visibl21
                Case 22
                    Return visibl22
                Case 23
                    Return visibl23
                Case 24
                    Return visibl24
                Case 25
                    Return visibl25
                Case 26
                    Return visibl26
                Case 27
                    Return visibl27
                Case 28
                    Return visibl28
                Case 29
                    Return visibl29
                Case 30
                    Return visibl30
                Case 31
                    Return visibl31
                Case 32
                    Return visibl32
                Case 33
                    Return visibl33
                Case 34
                    Return visibl34
                Case 35
                    Return visibl35
                Case 36
                    Return visibl36
                Case 37
                    Return visibl37
                Case 38
                    Return visibl38
                Case 39
                    Return visibl39
                Case 40
                    Return visibl40
                Case 41
                    Return visibl41
                Case 42
                    Return visibl42
                Case 43
                    Return visibl43
                Case 44
                    Return visibl44
                Case 45
                    Return visibl45
                Case 46
                    Return visibl46
                Case 47
                    Return visibl47
                Case 48
                    Return visibl48
                Case 49
                    Return visibl49
                Case 50
                    Return visibl50
                Case 51
                    Return visibl51
                Case 52
                    Return visibl52
                Case 53
                    Return visibl53
                Case 54
                    Return visibl54
                Case 55
                    Return visibl55
                Case 56
                    Return visibl56
                Case 57
                    Return visibl57
                Case 58
                    Return visibl58
                Case 59
                    Return visibl59
                Case 60
                    Return visibl60
                Case 61
                    Return visibl61
                Case 62
                    Return visibl62
                Case 63
                    Return visibl63
                Case 64
                    Return visibl64
                Case 65
                    Return visibl65
                Case 66
                    Return visibl66
                Case 67
                    Return visibl67
                Case 68
                    Return visibl68
                Case 69
                    Return visibl69
                Case 70
                    Return visibl70
                Case 71
                    Return visibl71
                Case 72
                    Return visibl72
                Case 73
                    Return visibl73
                Case 74
                    Return visibl74
                Case 75
                    Return visibl75
                Case 76
                    Return visibl76
                Case 77
                    Return visibl77
                Case 78
                    Return visibl78
                Case 79
                    Return visibl79
                Case 80
                    Return visibl80
                Case 81
                    Return visibl81
                Case 82
                    Return visibl82
                Case 83
                    Return visibl83
                Case 84
                    Return visibl84
                Case 85
                    Return visibl85
                Case 86
                    Return visibl86
                Case 87
                    Return visibl87
                Case 88
                    Return visibl88
                Case 89
                    Return visibl89
                Case 90
                    Return visibl90
                Case 91
                    Return visibl91
                Case 92
                    Return visibl92
                Case 93
                    Return visibl93
                Case 94
                    Return visibl94
                Case 95
                    Return visibl95
                Case 96
                    Return visibl96
                Case 97
                    Return visibl97
                Case 98
                    Return visibl98
                Case 99
                    Return visibl99
                Case 100
                    Return visibl100
                Case 101
                    Return visibl101
                ' An index outside 0 to 101 ends the function without a Return, giving the Byte
                ' default 0.
                Case Else
                    ' ERROR
            End Select
        End Function

        ''' <summary>
        ''' Unlike visibl, this lookup and dummy2 are Public, so code outside the structure can read
        ''' them too. Index 0 returns dummy10 and index 1 returns dummy11. Any other index falls to
        ''' Case Else and yields 0.
        ''' </summary>
        Public Function dummy1(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return dummy10
                Case 1
                    Return dummy11
                Case Else
                    ' ERROR
            End Select
        End Function

        ''' <summary>
        ''' Returns an Integer, unlike the byte lookups; for example, index 3 returns dummy23. Any
        ''' index outside 0 to 4 yields the Integer default 0.
        ''' </summary>
        Public Function dummy2(ByVal index As Integer) As Integer
            Select Case index
                Case 0
                    Return dummy20
                Case 1
                    Return dummy21
                Case 2
                    Return dummy22
                Case 3
                    Return dummy23
                Case 4
                    Return dummy24
                Case Else
                    ' ERROR
            End Select
        End Function

        Public Sub FromManagedData(ByRef fromData As Kanri_Kasi) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kasi).FromManagedData

        End Sub

        ''' <summary>
        ''' Copies Kubun, then visibl, dummy1 and dummy2, each by indexing from 0 to the target
        ''' array's length minus 1. An initialized target gives 102, 2 and 5 passes. The target
        ''' arrays must already exist, because GetLength on Nothing throws.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Kanri_Kasi) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kasi).ToManagedData
            Dim a As Integer
            Dim b As Integer
            Dim c As Integer

            toData.Kubun = Kubun
            ' GetLength(0) is 102 after Initialize, so a runs from 0 to 101. A longer target array
            ' would get 0 in its extra slots from Case Else.
            For a = 0 To toData.visibl.GetLength(0) - 1
                ' The unqualified visibl(a) resolves to this structure's function, so each step
                ' reads the field numbered a.
                toData.visibl(a) = visibl(a)
            Next a
            ' Two passes, reading dummy10 and then dummy11 through the dummy1 function.
            For b = 0 To toData.dummy1.GetLength(0) - 1
                toData.dummy1(b) = dummy1(b)
            Next b
            ' Five passes, copying the Integer fields dummy20 to dummy24 into toData.dummy2.
            For c = 0 To toData.dummy2.GetLength(0) - 1
                toData.dummy2(c) = dummy2(c)
            Next c
        End Sub

    End Structure
End Module
