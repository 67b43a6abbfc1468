Partial Public Class FileAccessor
#Region " ENUM "
    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^Statement
    ' Action - ファイルをオープンしている状態
    '_________________________________________________________________________

    Private Enum AccessMode : Non : Write : Read : End Enum

#End Region
End Class
