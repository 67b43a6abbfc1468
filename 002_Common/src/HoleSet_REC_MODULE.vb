''' <summary>
''' Defines a record with a three-element Size array and a two-element ft array. Initialize must run
''' before Reset, because only Initialize allocates those arrays and Reset writes into them. Reset
''' sets CNT and the sizes to zero, both ft entries to -1, flg to 1 and Comnt to empty, but it
''' leaves DCD, Thr and Ang as they are.
''' </summary>
Public Module HoleSet_REC_MODULE
    Public Structure HoleSet : Implements IFixedArrayInterface
        Dim DCD As Integer                      '孔径コード
        Dim CNT As Integer                      '孔数
        <VBFixedArray(2)> Dim Size() As Single  '孔径の大きさ
        Dim Thr As Byte                         '逃1          
        <VBFixedArray(1)> Dim ft() As Integer   '逃せん
        Dim Ang As Single                       '斜座標角度
        Dim flg As Byte
        Dim Comnt As String

        Public Sub Reset()
            CNT = 0                     'CNT
            Size(0) = Nothing           'SIZEX1
            Size(1) = Nothing           'SIZEX2
            Size(2) = Nothing           'SIZEX3
            ft(0) = -1                  '逃1
            ft(1) = -1                  '逃2
            flg = 1
            Comnt = ""
        End Sub

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Size(2)
            ReDim ft(1)
            Comnt = ""
        End Sub
    End Structure
End Module
