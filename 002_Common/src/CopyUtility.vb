''' <summary>
''' Copies arrays element by element. CopyArray and CopyStringArray fill an existing target up to
''' the shorter of the two lengths and leave any further target elements unchanged. CloneArray
''' instead reallocates the target to the source length and stores a Clone of each element.
''' </summary>
Public Module CopyUtility

    ''' <summary>
    ''' 配列をコピーする。
    ''' </summary>
    ''' <typeparam name="myType">コピーしたい配列の型。</typeparam>
    ''' <param name="fromArray">コピーしたい配列。</param>
    ''' <param name="toArray">コピー先。</param>
    Public Sub CopyArray(Of myType)(ByRef fromArray() As myType, ByRef toArray() As myType)
        Dim ArrayLength As Integer

        ArrayLength = fromArray.GetLength(0)
        ' Example: a 5-element source and a 3-element target copy only indexes 0 to 2.
        If toArray.GetLength(0) < ArrayLength Then
            ArrayLength = toArray.GetLength(0)
        End If

        For i As Integer = 0 To ArrayLength - 1
            toArray(i) = fromArray(i)
        Next
    End Sub

    Public Sub CopyStringArray(ByRef fromArray() As String, ByRef toArray() As String)
        Dim ArrayLength As Integer

        ArrayLength = fromArray.GetLength(0)
        If toArray.GetLength(0) < ArrayLength Then
            ArrayLength = toArray.GetLength(0)
        End If

        For i As Integer = 0 To ArrayLength - 1
            ' A Nothing element fails here because Clone is called on it.
            toArray(i) = fromArray(i).Clone
        Next
    End Sub

    Public Sub CloneArray(Of myType As ICloneable)(ByRef fromArray() As myType, ByRef toArray() As myType)
        ' Because the target is passed ByRef, the caller's variable receives the new array. An
        ' empty source yields an empty target.
        ReDim toArray(fromArray.GetLength(0) - 1)

        For i As Integer = 0 To fromArray.GetLength(0) - 1
            toArray(i) = fromArray(i).Clone
        Next
    End Sub

End Module
