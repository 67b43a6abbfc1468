''' <summary>
''' Pairs two Single values, SP and EP; Initialize has nothing to allocate because neither is an
''' array.
''' </summary>
Public Structure TRecTbl
    Implements IFixedArrayInterface
    Public SP As Single
    Public EP As Single
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    End Sub
End Structure
