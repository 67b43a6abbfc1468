' Describes one part's display entry: name, colour, comment, and two-element coordinate and count
' arrays. Initialize allocates only X, Y and CNT (indexes 0 and 1) and leaves the string fields as
' they were.
Option Strict Off
Option Explicit On 
''----------------------------------------------------------------
Public Module PARTS_COL_MODULE
Public Structure PartsCol       '部品色
  Implements IFixedArrayInterface
    '表示
	<VBFixedString(50)> Dim pnm As String	'部品名称
	Dim col As Integer         '部品色
    Dim MK As Short
    <VBFixedArray(1)> Dim X() As Single
    <VBFixedArray(1)> Dim Y() As Single
    <VBFixedArray(1)> Dim CNT() As Short

    Dim PSYU As Short
    Dim Lw As Short

    <VBFixedString(20)> Dim cmt As String         '部品コメント

    Dim DUMY1 As Short
    Dim DUMY2 As Short
  Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    ReDim X(1)
    ReDim Y(1)
    ReDim CNT(1)
  End Sub
End Structure
end Module
