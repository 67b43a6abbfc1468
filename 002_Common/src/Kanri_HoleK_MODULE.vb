''' <summary>
''' Pairs a managed structure, which holds Kubun and a 31-entry integer array, with a flat structure
''' that holds the same values as 31 separate integer fields. Copying runs from the flat fields into
''' the managed structure. Call Initialize on the managed value first to allocate its array.
''' ToManagedData then copies Kubun and reads each array index through the private hole function.
''' </summary>
Public Module Kanri_HoleK_MODULE

    ''' <summary>
    ''' hole has bounds 0 to 30, which is 31 elements, matching hole0 to hole30 in the Declare
    ''' structure.
    ''' </summary>
    Public Structure Kanri_HoleK
        Implements Common.IFixedArrayInterface

        Public Kubun As Integer
        ''' <summary>
        ''' The attribute only records upper bound 30; it does not create the array, so a new
        ''' Kanri_HoleK carries no storage for these values.
        ''' </summary>
        <VBFixedArray(30)> Public hole() As Integer

        ''' <summary>
        ''' hole is Nothing on a default structure until this runs, and calling this again
        ''' zeroes every entry.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' ReDim without Preserve makes a new array. Any copy of this structure taken earlier
            ' still points at the old array, because arrays are reference types.
            ReDim Me.hole(30)

        End Sub

    End Structure 'Kanri_HoleK

    ''' <summary>
    ''' Holds no array reference, only 32 plain integer fields in declaration order: Kubun first,
    ''' then hole0 through hole30.
    ''' </summary>
    Public Structure Kanri_HoleK_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.Kanri_HoleK_MODULE.Kanri_HoleK)

        Public Kubun As Integer

        ''' <summary>
        ''' Field holeN corresponds to index N of Kanri_HoleK.hole, through the hole function below.
        ''' </summary>
        Public hole0 As Integer
        Public hole1 As Integer
        Public hole2 As Integer
        Public hole3 As Integer
        Public hole4 As Integer
        Public hole5 As Integer
        Public hole6 As Integer
        Public hole7 As Integer
        Public hole8 As Integer
        Public hole9 As Integer
        Public hole10 As Integer
        Public hole11 As Integer
        Public hole12 As Integer
        Public hole13 As Integer
        Public hole14 As Integer
        Public hole15 As Integer
        Public hole16 As Integer
        Public hole17 As Integer
        Public hole18 As Integer
        Public hole19 As Integer
        Public hole20 As Integer
        Public hole21 As Integer
        Public hole22 As Integer
        Public hole23 As Integer
        Public hole24 As Integer
        Public hole25 As Integer
        Public hole26 As Integer
        Public hole27 As Integer
        Public hole28 As Integer
        Public hole29 As Integer
        Public hole30 As Integer

        ''' <summary>
        ''' Any index outside 0 to 30 returns 0.
        ''' </summary>
        Private Function hole(ByVal index As Integer) As Integer
            ' For example, index 5 returns hole5, while index 31 or -1 reaches Case Else.
            Select Case index
                Case 0 : Return hole0
                Case 1 : Return hole1
                Case 2 : Return hole2
                Case 3 : Return hole3
                Case 4 : Return hole4
                Case 5 : Return hole5
                Case 6 : Return hole6
                Case 7 : Return hole7
                Case 8 : Return hole8
                Case 9 : Return hole9
                Case 10 : Return hole10
                Case 11 : Return hole11
                Case 12 : Return hole12
                Case 13 : Return hole13
                Case 14 : Return hole14
                Case 15 : Return hole15
                Case 16 : Return hole16
                Case 17 : Return hole17
                Case 18 : Return hole18
                Case 19 : Return hole19
                Case 20 : Return hole20
                Case 21 : Return hole21
                Case 22 : Return hole22
                Case 23 : Return hole23
                Case 24 : Return hole24
                Case 25 : Return hole25
                Case 26 : Return hole26
                Case 27 : Return hole27
                Case 28 : Return hole28
                Case 29 : Return hole29
                Case 30 : Return hole30
                Case Else : Return 0
            End Select


        End Function


        ''' <summary>
        ''' The body is empty, so both this structure and fromData come back unchanged.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As Common.Kanri_HoleK_MODULE.Kanri_HoleK) Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.Kanri_HoleK_MODULE.Kanri_HoleK).FromManagedData

        End Sub

        ''' <summary>
        ''' toData.hole must already be allocated, for example by Initialize. With 31 elements
        ''' every field is copied; a longer array gets 0 in the extra slots.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Common.Kanri_HoleK_MODULE.Kanri_HoleK) Implements Common.Declare_UTILITY.IDeclareInterface(Of Common.Kanri_HoleK_MODULE.Kanri_HoleK).ToManagedData
            ' Kubun is copied before the loop, so it is set even when the loop then fails on a
            ' missing array.
            toData.Kubun = (Me.Kubun)

            ' The bound comes from toData's own array, not from 31. A 10-element array receives
            ' only hole0 to hole9, and a Nothing array throws NullReferenceException here.
            For ix As Integer = 0 To toData.hole.GetLength(0) - 1

                ' Me.hole is the private Select Case function here, not an array, because this
                ' structure stores the values as separate fields.
                toData.hole(ix) = (Me.hole(ix))

            Next ix

        End Sub
    End Structure 'Kanri_HoleK_Declare

End Module 'Kanri_HoleK_MODULE
