''' <summary>
''' Fixed-length record layouts whose string lengths and array bounds are set by attributes, so
''' Initialize must run before use for the arrays to exist at those sizes.
''' </summary>
Public Structure BORD_tougou : Implements IFixedArrayInterface
    <VBFixedString(18)> Dim id As String
    <VBFixedArray(5)> Dim Tflg() As Byte
    Dim Prtflg As Byte  '裏面より見た時に面付けされているパーツの表面の位置
    <VBFixedArray(1)> Dim XY() As Single
    Dim Ang As Single
    <VBFixedArray(19)> Dim DUMY() As Short
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ' VB bounds are upper bounds, so this gives 6 bytes, 2 singles and 20 shorts, matching
        ' VBFixedArray(5), (1) and (19).
        ReDim Tflg(5)
        ReDim XY(1)
        ReDim DUMY(19)
    End Sub
End Structure
Public Structure BNKPARA : Implements ICloneable, IFixedArrayInterface
    <VBFixedString(50)> Public part As String   '部品名
    <VBFixedString(13)> Public BK As String     '対象箇所
    <VBFixedString(7)> Public TAN As String     '単価
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim tmp As New BNKPARA
        tmp.Initialize()
        tmp.part = CStr(Me.part.Clone)
        tmp.BK = CStr(Me.BK.Clone)
        tmp.TAN = CStr(Me.TAN.Clone)
        Return tmp
    End Function
End Structure
