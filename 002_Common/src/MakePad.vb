Public Structure MakePad : Implements IFixedArrayInterface
    Dim layer As Short      '最外形状データ番号
    Dim gap As Short        'RING数
    Dim DDCode As Short     '最外の形状コード
    Dim NDCode As Short     'それに+1した形状コード
    Dim rDCode As Short     '最小の内層の形状
    Dim HCode As Short      '穴径コード
    Dim PDCode As Short     '最外にPADを作成する
    Dim PLength As Short    'PADの大きさ(0,1,2.・・・)
    Dim TPCL As Short       'トップレイヤーのカラー
    Dim RDCL As Short       'RING部分のカラー
    Dim PTNCL As Short      'PATTERNのみのカラー
    Dim BDCL As Short       'BONDのみのカラー
    Dim PRTCL As Short      'PART部分のカラー
    Dim ErLayer As Short    '穴あり流で可能にする外形状

    ''' <summary>
    ''' PGrid holds two Shorts and OutSet eight bytes; Initialize allocates them with the same
    ''' bounds and leaves the Short fields as they are.
    ''' </summary>
    <VBFixedArray(1)> Dim PGrid() As Short     'アパチュアのカバーデータ作成
    <VBFixedArray(7)> Dim OutSet() As Byte     '外形設定

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim PGrid(1)
        ReDim OutSet(7)
    End Sub
End Structure
