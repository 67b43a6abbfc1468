' Base for parameter files tied to a parent board file. It holds the parent and a keyword list,
' and routes filename-based Load and Save through the builder from CreateBuilder. The
' parameterless Load and Save only show a message and return False.
Namespace FilePackage

Public MustInherit Class ParameterFile
    Inherits PrimitiveFile

    '実体の指定
    Protected _parent As BaseFile
    '種別で定義されるキーワード
    Protected _ptnkwd() As String

    Public ReadOnly Property Parent() As BaseFile
        Get
            Return _parent
        End Get
    End Property

    Public ReadOnly Property ptnkwd() As String()
        Get
            Return _ptnkwd
        End Get
    End Property

    Protected Sub New()
        MyBase.New()
        _parent = Nothing   '親が子を指す参照で循環参照を発生させるため
        ReDim _ptnkwd(-1)
    End Sub

    '
    '自身を複製する
    '
    Protected Sub New(ByRef myObject As ParameterFile)
        Me.New()
        _parent = myObject._parent
        ' UBound of an empty array is -1, so an empty keyword list copies as an empty array. The
        ' copy is a new array, not shared with the source.
        ReDim _ptnkwd(UBound(myObject._ptnkwd))

        For i As Integer = 0 To myObject._ptnkwd.GetLength(0) - 1
            _ptnkwd(i) = myObject._ptnkwd(i)
        Next
    End Sub

    '親をセットする唯一の方法
    Public Sub New(ByRef myParent As BaseFile)
        Me.New()
        _parent = myParent
        Name = myParent.Name
    End Sub

#Region "以下仮の追加メソッド"   '継承先でオーバーライドされる
    Public Overrides Function Load() As Boolean
        MsgBox("パラメータファイルについては、ファイル名付きのLoadを利用してください")
        Return False
    End Function

    Public Overrides Function Save() As Boolean
        MsgBox("パラメータファイルについては、ファイル名付きのSaveを利用してください")
        Return False
    End Function

    Public Overridable Overloads Function Load(ByRef filename As String) As Boolean
        ' The FileBuilder from CreateBuilder is converted to ParameterFileBuilder, so subclasses
        ' must return that kind of builder.
        Dim builder As ParameterFileBuilder = CreateBuilder()
        Return builder.Load(Me, filename)
    End Function

    Public Overridable Overloads Function Save(ByRef filename As String) As Boolean
        Dim builder As ParameterFileBuilder = CreateBuilder()
        Return builder.Save(Me, filename)
    End Function
#End Region

End Class
End Namespace
