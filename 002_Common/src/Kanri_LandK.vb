' Defines a record made of an Integer Kubun, fifteen Yoko_Tate pairs and four bytes, plus a flat
' twin that holds each element as its own field. ToManagedData copies the flat form into the array
' form one index at a time. Kanri_LandK.Initialize must allocate lr and dummy beforehand, since
' the copy loops take their sizes from the target arrays. The sizes add up to 128 bytes: 4 + 15 ×
' 8 + 4.
Option Strict Off
Option Explicit On
Public Module Kanri_LandK_MODULE

    '　計装

    '****** 起動画面 【１－７】          （共通）
    Public Structure Kanri_LandK
        Implements IFixedArrayInterface
        Public Kubun As Integer
        ''' <summary>
        ''' Bound 14 gives 15 elements, stored as lr0 to lr14 in the flat form.
        ''' </summary>
        <VBFixedArray(14)> Public lr() As Yoko_Tate
        <VBFixedArray(3)> Public dummy() As Byte

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim lr(14)
            ReDim dummy(3)
        End Sub
    End Structure

    Public Structure Kanri_LandK_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandK)

        Dim Kubun As Integer
        Dim lr0 As Yoko_Tate
        Dim lr1 As Yoko_Tate
        Dim lr2 As Yoko_Tate
        Dim lr3 As Yoko_Tate
        Dim lr4 As Yoko_Tate
        Dim lr5 As Yoko_Tate
        Dim lr6 As Yoko_Tate
        Dim lr7 As Yoko_Tate
        Dim lr8 As Yoko_Tate
        Dim lr9 As Yoko_Tate
        Dim lr10 As Yoko_Tate
        Dim lr11 As Yoko_Tate
        Dim lr12 As Yoko_Tate
        Dim lr13 As Yoko_Tate
        Dim lr14 As Yoko_Tate
        Dim dummy0 As Byte
        Dim dummy1 As Byte
        Dim dummy2 As Byte
        Dim dummy3 As Byte

        ''' <summary>
        ''' Index 14 returns lr14. Any index outside 0 to 14 reaches Case Else and yields a default
        ''' Yoko_Tate with both Integers set to 0.
        ''' </summary>
        Private Function lr(ByVal index As Integer) As Yoko_Tate
            Select Case index
                Case 0
                    Return lr0
                Case 1
                    Return lr1
                Case 2
                    Return lr2
                Case 3
                    Return lr3
                Case 4
                    Return lr4
                Case 5
                    Return lr5
                Case 6
                    Return lr6
                Case 7
                    Return lr7
                Case 8
                    Return lr8
                Case 9
                    Return lr9
                Case 10
                    Return lr10
                Case 11
                    Return lr11
                Case 12
                    Return lr12
                Case 13
                    Return lr13
                Case 14
                    Return lr14
                Case Else
                    ' ERROR
            End Select
        End Function

        Private Function dummy(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return dummy0
                Case 1
                    Return dummy1
                Case 2
                    Return dummy2
                Case 3
                    Return dummy3
                Case Else
                    ' ERROR
            End Select
        End Function

        Public Sub FromManagedData(ByRef fromData As Kanri_LandK) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandK).FromManagedData

        End Sub

        Public Sub ToManagedData(ByRef toData As Kanri_LandK) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_LandK).ToManagedData
            Dim a As Integer
            Dim b As Integer

            toData.Kubun = Kubun
            For a = 0 To toData.lr.GetLength(0) - 1
                ' Yoko_Tate is a structure, so this assignment copies both Integers into the array
                ' slot. Later changes to toData.lr(a) do not reach this record's field.
                toData.lr(a) = lr(a)
            Next a
            For b = 0 To toData.dummy.GetLength(0) - 1
                toData.dummy(b) = dummy(b)
            Next b
        End Sub
    End Structure

    ''' <summary>
    ''' Two Integers, 8 bytes per element. Fields declared with Dim in a structure are Public.
    ''' </summary>
    Public Structure Yoko_Tate
        Dim yokor As Integer
        Dim tater As Integer
    End Structure
End Module
