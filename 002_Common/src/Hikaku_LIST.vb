''' <summary>
''' Holds a flag and two 15-character fixed strings. Clone builds a new record through Initialize,
''' copies the flag and both strings into it, and returns it boxed as Object.
''' </summary>
Public Structure Hikaku_LIST
    Implements System.ICloneable
    Implements IFixedArrayInterface
    Dim flg As Byte
    <VBFixedString(15)> Dim Orgref As String
    <VBFixedString(15)> Dim Curref As String
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        Orgref = ""
        Curref = ""
    End Sub
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim r As New Hikaku_LIST
        r.Initialize()
        r.flg = flg
        r.Orgref = CType(Me.Orgref.Clone(), String)
        r.Curref = CType(Me.Curref.Clone(), String)
        Return r
    End Function
End Structure
