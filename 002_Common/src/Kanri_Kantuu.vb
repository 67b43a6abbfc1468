' Defines a record made of an Integer Kubun and three byte arrays: fromH and toH with 50 elements
' each, and dummy with 24. A flat twin, Kanri_Kantuu_Declare, holds the same data as 125 separate
' value fields. ToManagedData reads the flat form into a Kanri_Kantuu. It copies Kubun and then
' fills each array one element at a time, using private functions that turn an index into the
' matching field. The target's arrays must be allocated, normally by Initialize, before
' ToManagedData runs, because the copy loops take their bounds from them. The field sizes add up
' to 128 bytes: 4 for Kubun plus 50 + 50 + 24 single bytes.
Option Strict Off
Option Explicit On
Public Module Kanri_Kantuu_MODULE

    '　環境群パラメータ

    '****** 故障履歴（統合対応のため、再生不能等の内容を入れるエリア）［00001-00050］（共通）（５０個）10/3/19 iniのアサイン64対応のため、50個に増設 
    Public Structure Kanri_Kantuu
        Implements IFixedArrayInterface
        ''' <summary>
        ''' Copied unchanged from the flat form's Kubun field, and no range is checked on it
        ''' anywhere in this module.
        ''' </summary>
        Public Kubun As Integer
        ''' <summary>
        ''' VBFixedArray(49) sets an upper bound of 49, so the array has 50 elements at indexes 0 to
        ''' 49. That matches the fromH0 to fromH49 fields in the flat form. The attribute alone does
        ''' not allocate the array; Initialize does.
        ''' </summary>
        <VBFixedArray(49)> Public fromH() As Byte
        ''' <summary>
        ''' Also 50 elements, indexes 0 to 49, paired one to one with the flat fields toH0 to toH49.
        ''' </summary>
        <VBFixedArray(49)> Public toH() As Byte
        ''' <summary>
        ''' 24 elements, indexes 0 to 23, paired with the flat fields dummy0 to dummy23.
        ''' </summary>
        <VBFixedArray(23)> Public dummy() As Byte

        ''' <summary>
        ''' Allocates all three arrays with the same bounds as their VBFixedArray attributes. Until
        ''' this runs, a new Kanri_Kantuu has Nothing in each array field. Calling it again discards
        ''' the current contents, because ReDim is used without Preserve.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim fromH(49)
            ReDim toH(49)
            ReDim dummy(23)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the same record as plain scalar fields in declaration order, one field per array
    ''' element. The whole value is therefore a fixed block with no array references in it.
    ''' </summary>
    Public Structure Kanri_Kantuu_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kantuu)

        Dim Kubun As Integer
        ''' <summary>
        ''' The trailing digits of fromH0 to fromH49 are the array index, so fromH7 stands for
        ''' fromH(7). The fromH function below depends on exactly this naming.
        ''' </summary>
        Dim fromH0 As Byte
        Dim fromH1 As Byte
        Dim fromH2 As Byte
        Dim fromH3 As Byte
        Dim fromH4 As Byte
        Dim fromH5 As Byte
        Dim fromH6 As Byte
        Dim fromH7 As Byte
        Dim fromH8 As Byte
        Dim fromH9 As Byte
        Dim fromH10 As Byte
        Dim fromH11 As Byte
        Dim fromH12 As Byte
        Dim fromH13 As Byte
        Dim fromH14 As Byte
        Dim fromH15 As Byte
        Dim fromH16 As Byte
        Dim fromH17 As Byte
        Dim fromH18 As Byte
        Dim fromH19 As Byte
        Dim fromH20 As Byte
        Dim fromH21 As Byte
        Dim fromH22 As Byte
        Dim fromH23 As Byte
        Dim fromH24 As Byte
        Dim fromH25 As Byte
        Dim fromH26 As Byte
        Dim fromH27 As Byte
        Dim fromH28 As Byte
        Dim fromH29 As Byte
        Dim fromH30 As Byte
        Dim fromH31 As Byte
        Dim fromH32 As Byte
        Dim fromH33 As Byte
        Dim fromH34 As Byte
        Dim fromH35 As Byte
        Dim fromH36 As Byte
        Dim fromH37 As Byte
        Dim fromH38 As Byte
        Dim fromH39 As Byte
        Dim fromH40 As Byte
        Dim fromH41 As Byte
        Dim fromH42 As Byte
        Dim fromH43 As Byte
        Dim fromH44 As Byte
        Dim fromH45 As Byte
        Dim fromH46 As Byte
        Dim fromH47 As Byte
        Dim fromH48 As Byte
        Dim fromH49 As Byte
        ''' <summary>
        ''' toH0 to toH49 stand for toH(0) to toH(49), read back by the toH function.
        ''' </summary>
        Dim toH0 As Byte
        Dim toH1 As Byte
        Dim toH2 As Byte
        Dim toH3 As Byte
        Dim toH4 As Byte
        Dim toH5 As Byte
        Dim toH6 As Byte
        Dim toH7 As Byte
        Dim toH8 As Byte
        Dim toH9 As Byte
        Dim toH10 As Byte
        Dim toH11 As Byte
        Dim toH12 As Byte
        Dim toH13 As Byte
        Dim toH14 As Byte
        Dim toH15 As Byte
        Dim toH16 As Byte
        Dim toH17 As Byte
        Dim toH18 As Byte
        Dim toH19 As Byte
        Dim toH20 As Byte
        Dim toH21 As Byte
        Dim toH22 As Byte
        Dim toH23 As Byte
        Dim toH24 As Byte
        Dim toH25 As Byte
        Dim toH26 As Byte
        Dim toH27 As Byte
        Dim toH28 As Byte
        Dim toH29 As Byte
        Dim toH30 As Byte
        Dim toH31 As Byte
        Dim toH32 As Byte
        Dim toH33 As Byte
        Dim toH34 As Byte
        Dim toH35 As Byte
        Dim toH36 As Byte
        Dim toH37 As Byte
        Dim toH38 As Byte
        Dim toH39 As Byte
        Dim toH40 As Byte
        Dim toH41 As Byte
        Dim toH42 As Byte
        Dim toH43 As Byte
        Dim toH44 As Byte
        Dim toH45 As Byte
        Dim toH46 As Byte
        Dim toH47 As Byte
        Dim toH48 As Byte
        Dim toH49 As Byte
        ''' <summary>
        ''' dummy0 to dummy23 stand for dummy(0) to dummy(23), read back by the dummy function.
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
        ''' Turns an index into the field with that number through Select Case; for example, index 7
        ''' returns fromH7. It is the only path ToManagedData uses to read the fromH fields.
        ''' </summary>
        Private Function fromH(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return fromH0
                Case 1
                    Return fromH1
                Case 2
                    Return fromH2
                Case 3
                    Return fromH3
                Case 4
                    Return fromH4
                Case 5
                    Return fromH5
                Case 6
                    Return fromH6
                Case 7
                    Return fromH7
                Case 8
                    Return fromH8
                Case 9
                    Return fromH9
                Case 10
                    Return fromH10
                Case 11
                    Return fromH11
                Case 12
                    Return fromH12
                Case 13
                    Return fromH13
                Case 14
                    Return fromH14
                Case 15
                    Return fromH15
                Case 16
                    Return fromH16
                Case 17
                    Return fromH17
                Case 18
                    Return fromH18
                Case 19
                    Return fromH19
                Case 20
                    Return fromH20
                Case 21
                    Return fromH21
                Case 22
                    Return fromH22
                Case 23
                    Return fromH23
                Case 24
                    Return fromH24
                Case 25
                    Return fromH25
                Case 26
                    Return fromH26
                Case 27
                    Return fromH27
                Case 28
                    Return fromH28
                Case 29
                    Return fromH29
                Case 30
                    Return fromH30
                Case 31
                    Return fromH31
                Case 32
                    Return fromH32
                Case 33
                    Return fromH33
                Case 34
                    Return fromH34
                Case 35
                    Return fromH35
                Case 36
                    Return fromH36
                Case 37
                    Return fromH37
                Case 38
                    Return fromH38
                Case 39
                    Return fromH39
                Case 40
                    Return fromH40
                Case 41
                    Return fromH41
                Case 42
                    Return fromH42
                Case 43
                    Return fromH43
                Case 44
                    Return fromH44
                Case 45
                    Return fromH45
                Case 46
                    Return fromH46
                Case 47
                    Return fromH47
                Case 48
                    Return fromH48
                Case 49
                    Return fromH49
                ' Any index outside 0 to 49 lands here and leaves the function without a Return.
                ' The result is then the Byte default 0, and no exception is raised.
                Case Else
                    ' ERROR
            End Select
        End Function

        ''' <summary>
        ''' Same mapping for the second group: index 0 returns toH0 and index 49 returns toH49.
        ''' </summary>
        Private Function toH(ByVal index As Integer) As Byte
            Select Case index
                Case 0
                    Return toH0
                Case 1
                    Return toH1
                Case 2
                    Return toH2
                Case 3
                    Return toH3
                Case 4
                    Return toH4
                Case 5
                    Return toH5
                Case 6
                    Return toH6
                Case 7
                    Return toH7
                Case 8
                    Return toH8
                Case 9
                    Return toH9
                Case 10
                    Return toH10
                Case 11
                    Return toH11
                Case 12
                    Return toH12
                Case 13
                    Return toH13
                Case 14
                    Return toH14
                Case 15
                    Return toH15
                Case 16
                    Return toH16
                Case 17
                    Return toH17
                Case 18
                    Return toH18
                Case 19
                    Return toH19
                Case 20
                    Return toH20
                Case 21
                    Return toH21
                Case 22
                    Return toH22
                Case 23
                    Return toH23
                Case 24
                    Return toH24
                Case 25
                    Return toH25
                Case 26
                    Return toH26
                Case 27
                    Return toH27
                Case 28
                    Return toH28
                Case 29
                    Return toH29
                Case 30
                    Return toH30
                Case 31
                    Return toH31
                Case 32
                    Return toH32
                Case 33
                    Return toH33
                Case 34
                    Return toH34
                Case 35
                    Return toH35
                Case 36
                    Return toH36
                Case 37
                    Return toH37
                Case 38
                    Return toH38
                Case 39
                    Return toH39
                Case 40
                    Return toH40
                Case 41
                    Return toH41
                Case 42
                    Return toH42
                Case 43
                    Return toH43
                Case 44
                    Return toH44
                Case 45
                    Return toH45
                Case 46
                    Return toH46
                Case 47
                    Return toH47
                Case 48
                    Return toH48
                Case 49
                    Return toH49
                ' Indexes outside 0 to 49 end here and yield 0.
                Case Else
                    ' ERROR
            End Select
        End Function

        ''' <summary>
        ''' Maps 0 to 23 onto dummy0 to dummy23; for example, index 23 returns dummy23. Any other
        ''' index falls to Case Else and yields 0.
        ''' </summary>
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

        Public Sub FromManagedData(ByRef fromData As Kanri_Kantuu) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kantuu).FromManagedData

        End Sub

        ''' <summary>
        ''' Copies this flat record into toData, Kubun first and then each array in turn. For each
        ''' array it walks from 0 to the target's length minus 1 and calls the lookup function of
        ''' the same name. With arrays sized by Initialize the loops run 50, 50 and 24 times, and
        ''' every index reaches a real field. A target array that is Nothing makes GetLength throw a
        ''' NullReferenceException before anything in that array is written.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As Kanri_Kantuu) Implements Declare_UTILITY.IDeclareInterface(Of Kanri_Kantuu).ToManagedData
            Dim a As Integer
            Dim b As Integer
            Dim c As Integer

            toData.Kubun = Kubun
            ' GetLength(0) on a 50-element array is 50, so a runs from 0 to 49. If the target
            ' array were longer, the indexes past 49 would receive 0 from Case Else.
            For a = 0 To toData.fromH.GetLength(0) - 1
                ' Inside this structure, the unqualified fromH(a) is the private function, not an
                ' array. So this reads the field fromH0, fromH1 and so on and stores it into
                ' toData.fromH(a).
                toData.fromH(a) = fromH(a)
            Next a
            ' Runs 50 times for an initialized target, copying toH0 to toH49 in index order.
            For b = 0 To toData.toH.GetLength(0) - 1
                toData.toH(b) = toH(b)
            Next b
            ' Runs 24 times for an initialized target; dummy(c) here calls the lookup function,
            ' not toData's array.
            For c = 0 To toData.dummy.GetLength(0) - 1
                toData.dummy(c) = dummy(c)
            Next c
        End Sub

    End Structure
End Module
