''' <summary>
''' Keeps one GenericFileAccessFix open from Open to Close, so many records can be read or written
''' by number without reopening the file for each.
''' </summary>
Public Class LockFileAccessor(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})
    Private FileAccessor As New GenericFileAccessFix(Of ItemType, ItemType_IO)
    Public Sub Open(ByVal FileName As String)
        FileAccessor.Open(FileName, New ItemType_IO)
    End Sub
    Public Sub GetData(ByRef data As ItemType, ByVal RecordNumber As Integer)
        FileAccessor.GetData(data, RecordNumber)
    End Sub
    Public Sub PutData(ByVal data As ItemType, ByVal RecordNumber As Integer)
        FileAccessor.PutData(data, RecordNumber)
    End Sub
    Public Sub Close()
        FileAccessor.Close()
    End Sub
End Class
