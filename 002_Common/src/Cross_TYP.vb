''' <summary>
''' Pairs two Short fields, ALay and Blay; Initialize changes neither.
''' </summary>
Public Structure Cross_TYP : Implements IFixedArrayInterface
    Public ALay As Short
    Public Blay As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    End Sub
End Structure
