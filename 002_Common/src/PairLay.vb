''' <summary>
''' Pairs two zone numbers, sized to two slots by Initialize, with a mir value.
''' </summary>
Public Structure PairLay
    Implements IFixedArrayInterface
    <VBFixedArray(1)> Dim zno() As Short      '//ゾーンno
    Dim mir As Short        '//対象区間zone=0

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim zno(1)
    End Sub
End Structure
