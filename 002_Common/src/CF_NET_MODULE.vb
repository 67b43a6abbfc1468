''' <summary>
''' Holds two Single values, R0 and R1, addressed by index through the R overloads, plus X and Y
''' doubles and a NETPARA record; Initialize sets up only dd.
''' </summary>
Public Module CF_NET_MODULE
    Private Const R_Size As Integer = 2
    '3入力から内外層パターン部品(yiban06)
    Public Structure CF_NET : Implements IFixedArrayInterface
        Public R0 As Single
        Public R1 As Single
        Public X As Double
        Public Y As Double
        Public dd As NETPARA_MODULE.NETPARA
        Function R_GetLength() As Integer
            Return R_Size
        End Function
        ''' <summary>
        ''' Index 0 or 1 picks R0 or R1; any other index reads as 0, and the setter below ignores
        ''' it.
        ''' </summary>
        Function R(ByVal index As Integer) As Single
            Select Case index
                Case 0 : Return R0
                Case 1 : Return R1
                Case Else : Return 0
            End Select
        End Function
        Sub R(ByVal index As Integer, ByVal data As Single)
            Select Case index
                Case 0 : R0 = data
                Case 1 : R1 = data
            End Select
        End Sub
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            dd.Initialize()
        End Sub
    End Structure
End Module
