''' <summary>
''' Pairs one Single R with a TFIndex record; Initialize only initializes dd, leaving R unchanged.
''' </summary>
Public Module CF_TFIX_MODULE
    '3入力パターンテーブル(yiban07)
    Public Structure CF_TFIX : Implements IFixedArrayInterface
        Public R As Single
        Public dd As TFIndex
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            dd.Initialize()
        End Sub
    End Structure
End Module
