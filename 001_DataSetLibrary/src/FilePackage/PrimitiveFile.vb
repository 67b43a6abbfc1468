' Base class for file objects. It keeps a name, a parent name and an lPt value, and routes Load
' and Save through the FileBuilder that each subclass returns from CreateBuilder. Subclasses must
' supply Clone and CreateBuilder; Copy, Cut and Paste only show a not-implemented message unless
' overridden. Disposing removes the object from DataSet.Instance().FileManager once.
Namespace FilePackage
Public MustInherit Class PrimitiveFile
    Implements IDisposable, ICloneable

    ''' <summary>
    ''' コピーコンストラクタ
    ''' </summary>
    ''' <param name="myObject">コピー元</param>
    Protected Sub New(ByRef myObject As PrimitiveFile)
        MyBase.New()
        ' Copies the fields directly, so overrides of Name and ParentName in derived classes are
        ' bypassed.
        _name = myObject._name
        _parent = myObject._parent
    End Sub
#Region "デフォルト実装"
    ''' <summary>
    ''' -----------------------------------------------
    '''     機能：ディープコピー文はPrimitiveFileを含む派生クラス
    '''     戻値：クローンオブジェクト
    ''' </summary>
    Public MustOverride Function Clone() As Object _
        Implements System.ICloneable.Clone

    Public MustOverride Function CreateBuilder() As FileBuilder
#End Region 'デフォルト実装

#Region "プロパティ"
    ''' <summary>
    '''     機能:ファイル名称読み書きプロパティ
    ''' </summary>
    ''' <value>値：文字列</value>
    ''' <returns>ファイル名称</returns>
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Protected _name As String = ""

    ''' <summary>
    '''     機能:親ファイル名称読み書きプロパティ
    ''' </summary>
    ''' <value>値：文字列</value>
    ''' <returns>親ファイル名称</returns>
    Public Overridable Property ParentName() As String
        Get
            Return _parent
        End Get
        Set(ByVal value As String)
            _parent = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing, while _name starts as an empty string.
    ''' </summary>
    Private _parent As String = Nothing

    Public Overridable Property lPt As Integer
        Get
            Return _lpt
        End Get
        Set(ByVal value As Integer)
            _lpt = value
        End Set
    End Property
    Private _lpt As Integer

#End Region 'プロパティ

#Region "コンストラクタ、デストラクタ"
    Public Sub New()
        MyBase.New()

    End Sub

#End Region 'コンストラクタ、デストラクタ

    Public Overridable Function Load() As Boolean
        ' A new builder is requested on every call and receives this object; a subclass whose
        ' CreateBuilder returns Nothing must override Load and Save.
        Return CreateBuilder.Load(Me)
    End Function

    Public Overridable Function Save() As Boolean
        Return CreateBuilder.Save(Me)
    End Function

    Public Overridable Function Copy(ByVal fromAdress As Adress) As PrimitiveFile
        ' Shows a message and returns Nothing, so callers get no copy unless a subclass overrides
        ' this.
        MsgBox("実装されていません。派生クラスで実装する必要があります。")
        Return Nothing
    End Function

    Public Overridable Sub Cut(ByVal fromAdress As Adress)
        MsgBox("実装されていません。派生クラスで実装する必要があります。")
    End Sub

    Public Overridable Sub Paste(ByVal toAdress As Adress)
        MsgBox("実装されていません。派生クラスで実装する必要があります。")
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated calls do nothing, and the FileManager entry is removed only
        ' when disposing is True.
        If Not Me.disposedValue Then
            If disposing Then
                DataSet.Instance().FileManager.Remove(Me)
            End If


        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
