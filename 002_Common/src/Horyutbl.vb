''' <summary>
''' Declares a work record holding RecTbl values, an array of RecTbl entries, TFDATA and Pnt
''' buffers, and coordinate, layer and code fields. Initialize is empty, so rctb, irec and ipnt stay
''' Nothing until a caller allocates them. The counts crctb, crec and cpnt are separate fields that
''' the structure never checks against the array lengths.
''' </summary>
Public Module Horyutbl_MODULE
    Public Structure Horyutbl : Implements IFixedArrayInterface
        Dim flg As Short
        Dim CMD As Short

        Dim crctb As Integer                        '形状テーブル数山登りのため
        Dim rctb() As RecTbl                        '山登り用 
        Dim rec As RecTbl                           '形状コード
        Dim crc As RecTbl                           '山登り用一時蓄積
        Dim crec As Integer                         '配置データ数
        Dim irec() As TFDATA                                        '配置データバッファ
        Dim cpnt As Integer                         '配置データ頂点数
        Dim ipnt() As Pnt                                           '配置データ頂点デー

        Dim LNO As Short                            '層番号
        Dim px As Single                            '座標
        Dim py As Single                            '座標
        Dim Px2 As Single                           '座標2
        Dim Py2 As Single                           '座標2
        Dim SIG As String
        Dim sid As Short

        Dim DCD As Short                            '穴径コード

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
End Module
