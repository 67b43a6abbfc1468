Option Strict On
Option Explicit On

Namespace Command
''' <summary>
''' Command パターンのためのベース クラス
''' </summary>
''' <remarks>
''' DataSet_ の External メソッドが CPP の機能を使うときの CPP.net_Facade の利用にコマンドパターンを使って細かく記入する
''' </remarks>
Public MustInherit Class Command
    Implements IComparable

    ''' <summary>
    ''' Each derived constructor overwrites this, and CommandManager keeps only one command per key
    ''' value.
    ''' </summary>
    Protected _key As CommandKey = CommandKey.DefaultCommand

    Public MustOverride Sub Execute()

    ''' <summary>
    ''' 実行優先度を示している、優先度を記入
    ''' </summary>
    ''' <remarks>
    ''' 優先度の高い Execute 順に記入する、次の方法で順を当てはめる
    ''' 1:cpp.net_Facade.cppSetFileDatabaseT操作
    ''' 2:その他 cpp.net_Facade.cppSetFileDatabase操作
    ''' </remarks>
    Friend ReadOnly Property Key() As CommandKey
        Get
            Return Me._key
        End Get
    End Property

    ''' <summary>
    ''' Orders commands by Key so the lower key value sorts first. The argument must be a Command,
    ''' or the cast throws.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Select Case MyClass._key
            Case CType(obj, Command).Key : Return 0
            Case Is < CType(obj, Command).Key : Return -1
            Case Else : Return 1
        End Select
    End Function
End Class
End Namespace
