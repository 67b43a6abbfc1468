' Subclasses the two generic accessors to call VB's FileSystem.Lock on file number Number right
' after the base Open. Other processes then cannot access the file until Close calls Unlock.
Imports Microsoft.VisualBasic.FileSystem

Friend Class GenericCFileAccessBase(Of ItemType As {Structure, IFixedArrayInterface})
    Inherits GenericFileAccessBase(Of ItemType)

    ''' <summary>
    ''' Locks the VB file number once the file is open, and Close unlocks it before closing.
    ''' </summary>
    Public Overloads Sub Open(ByRef FileName As String, ByRef Value As ItemType)
        MyBase.Open(FileName, Value)
        Lock(Number)
    End Sub
    ''' <summary>
    ''' Unlock runs before the base Close, while the file number is still open.
    ''' </summary>
    Public Overloads Overrides Sub Close()
        Unlock(Number)
        MyBase.Close()
    End Sub
End Class

Friend Class GenericCFileAccessFix(Of ItemType As {Structure, IFixedArrayInterface},
                                      ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})
    Inherits GenericFileAccessFix(Of ItemType, ItemType_IO)

    Public Overloads Sub Open(ByRef FileName As String, ByRef Value As ItemType)
        MyBase.Open(FileName, Value)
        Lock(Number)
    End Sub
    Public Overloads Overrides Sub Close()
        Unlock(Number)
        MyBase.Close()
    End Sub
End Class
