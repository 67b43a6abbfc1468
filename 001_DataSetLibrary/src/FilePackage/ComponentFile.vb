' Chooses how a component file is read. Callers set loadState before loading, and CreateBuilder
' turns that mode into the builder that does the work. LoadNew gives a BaseFileBuilder and LoadAdd
' gives a ComponentFileBuilder. Each new instance starts in LoadNew.
Namespace FilePackage
Partial Public Class ComponentFile
    Inherits BaseFile

#Region "ローダータイプの宣言"
    ''' <summary>
    ''' ローダー種類の定義
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum LoadType
        LoadNew = 0
        LoadAdd = 1
    End Enum
    ''' <summary>
    ''' 現在の読み込み方法
    ''' </summary>
    ''' <remarks></remarks>
    Private _loadState As LoadType = LoadType.LoadNew

#End Region
    ''' <summary>
    ''' コンポーネントファイルの読み込み方法。呼び出し元から変更します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property loadState() As LoadType
        Get
            Return _loadState
        End Get
        Set(ByVal value As LoadType)
            _loadState = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        _loadState = LoadType.LoadNew
    End Sub

    Public Overrides Function Clone() As Object
        Return New ComponentFile(Me)
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        ' The mode is read when the builder is created, so changing loadState affects only
        ' builders made after the change.
        If _loadState = LoadType.LoadNew Then                                    'すでにデータがある
            Return New BaseFileBuilder                                           'にもかかわらず新規読込み
        ElseIf _loadState = LoadType.LoadAdd Then                               '知らない部品で上書きする
            Return New ComponentFileBuilder                                     '追加読み込み
        Else
            ' Reached only for a value outside the two enum members, such as a LoadType cast from
            ' 2.
            Return Nothing
        End If
    End Function

End Class
End Namespace
