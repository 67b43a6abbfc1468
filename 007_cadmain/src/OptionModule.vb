' Keeps one shared Class_OptionData settings object, which is Nothing until some code assigns it.
#Region "環境設定クラス"
Public Module OptionModule
    Public OptionData As Class_OptionData
End Module
#End Region
