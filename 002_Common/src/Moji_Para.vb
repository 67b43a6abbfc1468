''' <summary>
''' Holds a Short code and three Single values. Initialize does nothing.
''' </summary>
Public Structure Moji_Para : Implements IFixedArrayInterface
    Dim DCD As Short
    Dim High As Single
    Dim Wid As Single
    Dim gap As Single
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub
End Structure
