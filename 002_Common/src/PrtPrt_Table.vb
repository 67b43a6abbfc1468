''' <summary>
''' Pairs two strings, prt and prtPC; Initialize does nothing.
''' </summary>
Public Structure PrtPrt_Table
    Implements IFixedArrayInterface
    Dim prt As String
    Dim prtPC As String
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    End Sub
End Structure
