''' <summary>
''' AddUnique adds obj only when no equal element is already present. It checks this by sorting a
''' shallow clone and binary-searching it, so the caller's list keeps its order; Sort throws if the
''' elements cannot be compared with each other. The second overload inserts at index instead of
''' appending. Each GetSelectedIndex overload scans from index 0 and skips Nothing entries. It
''' returns the first index whose button is checked, or whose item equals myItem; it returns -1 when
''' nothing matches or when an exception occurs during the scan.
''' </summary>
Public Module CollectionUtility
    ''' <summary>
    ''' 重複を許さないAddです
    ''' </summary>
    ''' <param name="items"></param>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Public Sub AddUnique(ByRef items As ArrayList, ByRef obj As Object)
        Dim al As ArrayList = items.Clone
        al.Sort()

        '見つからない場合は、null（Nothing）ではなく負の数が返される 
        '要素が見つかった場合、その要素のインデックスが返される
        Dim index As Integer = al.BinarySearch(obj)

        'もし重複してない場合は追加する
        If index < 0 Then
            items.Add(obj)
        End If
    End Sub
    Public Sub AddUnique(ByRef items As ArrayList, ByRef obj As Object, ByVal index As Integer)
        Dim al As ArrayList = items.Clone
        al.Sort()

        '見つからない場合は、null（Nothing）ではなく負の数が返される 
        '要素が見つかった場合、その要素のインデックスが返される
        If al.BinarySearch(obj) < 0 Then
            items.Insert(index, obj)
        End If
    End Sub
    ''' <summary>押されているBTNを取得します</summary>
    Public Function GetSelectedIndex(ByRef items() As ToolStripButton) As Integer
        For i As Integer = 0 To items.Length - 1
            Try
                If Not items(i) Is Nothing AndAlso items(i).Checked Then
                    Return i
                End If
            Catch ex As Exception
                Return -1
            End Try
        Next
        Return -1
    End Function
    ''' <summary>押されているBTNを取得します</summary>
    Public Function GetSelectedIndex(ByRef myItem As ToolStripItem, ByRef items() As ToolStripItem) As Integer
        For i As Integer = 0 To items.Length - 1
            Try
                If Not items(i) Is Nothing AndAlso items(i).Equals(myItem) Then
                    Return i
                End If
            Catch ex As Exception
                Return -1
            End Try
        Next
        Return -1
    End Function
    ''' <summary>押されているBTNを取得します</summary>
    Public Function GetSelectedIndex(ByRef myItem As Control, ByRef items() As Control) As Integer
        For i As Integer = 0 To items.Length - 1
            Try
                If Not items(i) Is Nothing AndAlso myItem.Equals(items(i)) Then
                    Return i
                End If
            Catch ex As Exception
                Return -1
            End Try
        Next
        Return -1
    End Function
    ''' <summary>押されているBTNを取得します</summary>
    Public Function GetSelectedIndex(Of ItemType As Control)(ByRef myItem As Control, ByRef items() As ItemType) As Integer
        For i As Integer = 0 To items.Length - 1
            Try
                If Not items(i) Is Nothing AndAlso myItem.Equals(items(i)) Then
                    Return i
                End If
            Catch ex As Exception
                Return -1
            End Try
        Next
        Return -1
    End Function
End Module
