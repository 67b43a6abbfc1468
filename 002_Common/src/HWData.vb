''' <summary>
''' Holds a record of Short and Integer fields around a TFDATA value. Initialize only forwards to
''' dt.Initialize and leaves the other fields at their defaults.
''' </summary>
Public Module HWData_MODULE
    Public Structure HWData : Implements IFixedArrayInterface
        Dim fg As Short
        Dim NO As Short
        Dim ct As Integer
        Dim SP As Integer
        Dim EP As Integer
        Dim md As Short
        Dim PS As Short
        Dim dw As Short
        Dim dt As TFDATA                '文字の場合方向


        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            dt.Initialize()
        End Sub

    End Structure
End Module
