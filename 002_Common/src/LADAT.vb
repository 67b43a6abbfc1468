' LADAT keeps an integer flag, six Double values and an integer code. The six values are stored as
' separate fields DAT0 to DAT5 rather than as an array, so Initialize has nothing to allocate, and
' the DAT property indexes them as 0 to 5.
Option Strict Off
Option Explicit On 
Public Module LADAT_MODULE
    Const DAT_Size As Integer = 5
    Public Structure LADAT
        Implements IFixedArrayInterface

        Dim flg As Integer
        Dim DAT0, DAT1, DAT2, DAT3, DAT4, DAT5 As Double
        Dim DCD As Integer
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
        ''' <summary>
        ''' Reading an index outside 0 to 5 returns 0.0. The setter is Private and ignores such
        ''' indices, so code outside the structure writes DAT0 to DAT5 directly.
        ''' </summary>
        Public Property DAT(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return DAT0
                    Case 1 : Return DAT1
                    Case 2 : Return DAT2
                    Case 3 : Return DAT3
                    Case 4 : Return DAT4
                    Case 5 : Return DAT5
                    Case Else : Return Nothing
                End Select
            End Get
            Private Set(ByVal data As Double)
                Select Case index
                    Case 0 : DAT0 = data
                    Case 1 : DAT1 = data
                    Case 2 : DAT2 = data
                    Case 3 : DAT3 = data
                    Case 4 : DAT4 = data
                    Case 5 : DAT5 = data
                End Select
            End Set
        End Property
    End Structure
End Module
