''' <summary>
''' Holds seven Double parameters and a DUMY array. Initialize runs ReDim DUMY(6), which gives
''' indexes 0 to 6 to match the VBFixedArray(6) bound.
''' </summary>
Public Structure IpPara : Implements IFixedArrayInterface
    Dim er As Double                   'Ｅ条件
    Dim h As Double                    'Ｈ条件
    Dim t As Double                    'Ｔ条件
    Dim F As Double                    'Ｆ条件
    Dim Mflg As Double                 'Ｍフラグ
    Dim Fact As Double                 'Ｆactorフラグ
    Dim HFLG As Double                 'ＨＦオンオフ
    <VBFixedArray(6)> Dim DUMY() As Double                     'ダミー

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim DUMY(6)
    End Sub
End Structure
