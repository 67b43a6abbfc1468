' Holds a Short array DC; ReDim DC(20) in Initialize gives 21 elements, indexes 0 to 20, matching
' VBFixedArray(20).
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential, Charset:=CharSet.Ansi)> _
Public Structure Check_GaiDcode : Implements IFixedArrayInterface
    Const DC_Size As Integer = 20
    <VBFixedArray(DC_Size)> Public DC() As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim DC(DC_Size)
    End Sub
End Structure
