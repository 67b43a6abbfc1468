''' <summary>
''' Holds three 256-entry tables, zno, lcl and fcl. Initialize allocates each one with indexes 0 to
''' 255.
''' </summary>
Public Structure LayColorT : Implements IFixedArrayInterface

    <VBFixedArray(255)> Dim zno() As Short
    <VBFixedArray(255)> Dim lcl() As Integer
    <VBFixedArray(255)> Dim fcl() As Integer

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim Me.zno(255)
        ReDim Me.lcl(255)
        ReDim Me.fcl(255)
    End Sub

End Structure
