''' <summary>
''' Pairs one Single R with a TFDATA record; Initialize only initializes dd, leaving R unchanged.
''' </summary>
Public Module CF_TFDT_MODULE
    '3入力ランドテーブル(yiban03)
    Public Structure CF_TFDT : Implements IFixedArrayInterface
        Public R As Single
        Public dd As TFDATA_MODULE.TFDATA
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            dd.Initialize()
        End Sub
    End Structure
End Module
