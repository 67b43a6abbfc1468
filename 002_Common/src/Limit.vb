''' <summary>
''' 処理制限
''' </summary>
Public MustInherit Class Limit
    ''' <summary>
    ''' レイヤー数
    ''' </summary>
    ''' <remarks>0オリジン考慮し、-1すること
    ''' </remarks>
    Public MustOverride Function MaxPhysicalLayer() As Integer
    ''' <summary>
    ''' MaxPhysicalLayer is the highest zero-based layer index, so the count is one more: a maximum
    ''' of 31 gives 32 layers.
    ''' </summary>
    Public Function PhysicalLayerSize() As Integer
        Return MaxPhysicalLayer() + 1
    End Function

    ''' <summary>
    ''' 最大形状部品数
    ''' </summary>
    Public MustOverride Function MaxTfIndexSize() As Integer
    ''' <summary>
    ''' クリアランスの最大レイヤー番号を返す
    ''' </summary>
    Public MustOverride Function MaxClearanceLayer() As Short
End Class
