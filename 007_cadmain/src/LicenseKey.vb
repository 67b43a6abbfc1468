''' <summary>
''' Holds license state. The module-level MODELNO reads and writes the model number kept in
''' DataSetLibrary's FileLyoutModule.License, while LicenseKeyAccess keeps a board type, lineup and
''' model for each key. Setting BOARD_TYPE also copies the value into DATA_BOARD_TYPE, so the shared
''' data layer sees the same board type.
''' </summary>
Module LicenseKey
    ''' <summary>
    ''' Fixed array with indices 0 to 99, which gives 100 entries.
    ''' </summary>
    Public KEYMODEL(99) As String

    Property MODELNO() As Short
        Get
            Return DataSetLibrary.FilePackage.FileLyoutModule.License.MODELNO
        End Get
        Set(ByVal value As Short)
            DataSetLibrary.FilePackage.FileLyoutModule.License.MODELNO = value
        End Set
    End Property

    ''' <summary>
    ''' Members after NoLicense take consecutive values, so UnnecessaryKey is 1 and NewPara is 7.
    ''' </summary>
    Public Enum PelranoLineUp As Integer
        NoLicense = 0
        UnnecessaryKey
        Education
        License
        InFlow
        InFlow2
        InFlow3
        NewPara
    End Enum
#Region "ライセンスキー設定クラス"
    Public Class LicenseKeyAccess
        Private _boardType As Short
        Private _lineup As PelranoLineUp = PelranoLineUp.NoLicense
        Private _ModelNo As Short

        ''' <summary>
        ''' このライセンスキーによる起動時にセットされたボードタイプ
        ''' </summary>
        Public Property BOARD_TYPE() As Short
            Get
                Return _boardType
            End Get
            Set(ByVal value As Short)
                _boardType = value
                DataSetLibrary.FilePackage.FileLyoutModule.DATA_BOARD_TYPE = value
            End Set
        End Property
        ''' <summary>
        ''' このライセンスキーのラインアップ
        ''' </summary>
        Public Property LineUp() As PelranoLineUp
            Get
                Return _lineup
            End Get
            Set(ByVal value As PelranoLineUp)
                _lineup = value
            End Set
        End Property
        ''' <summary>
        ''' このライセンスキーのモデル
        ''' </summary>
        Public Property MODELNO() As Short
            Get
                Return _ModelNo
            End Get
            Set(ByVal value As Short)
                ' Stored only in _ModelNo and separate from the module-level MODELNO, so setting
                ' one leaves the other as it was.
                _ModelNo = value
            End Set
        End Property

        Public Function IsViewer() As Boolean
            If BOARD_TYPE = 1 Then
                Return True
            End If
            ' Nothing converts to False for a Boolean, so any board type other than 1 yields
            ' False.
            Return Nothing
        End Function
    End Class
#End Region
End Module
