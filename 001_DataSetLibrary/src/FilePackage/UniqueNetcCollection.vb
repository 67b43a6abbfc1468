Imports DataSetLibrary.Command

Namespace FilePackage
Public Class UniqueNetcCollection
    Inherits NetcCollection

    ''' <summary>
    ''' As in the other mutators here, the base change happens first and a CppSendNetc is queued
    ''' afterwards, so a throwing base call queues nothing.
    ''' </summary>
    Public Overrides Sub Add(ByVal data As Common.NETCOLOR_MODULE.NETCOLOR)
        MyBase.Add(data)
        DataSet.Instance().CommandManager.Add(New CppSendNetc)
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
        DataSet.Instance().CommandManager.Add(New CppSendNetc)
    End Sub
    Public Overrides Function Load(ByRef filename As String) As Boolean

        ' The command is queued ahead of the base load, so it is queued whatever Load returns.
        DataSet.Instance().CommandManager.Add(New CppSendNetc)

        Return MyBase.Load(filename)
    End Function
    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As Common.NETCOLOR_MODULE.NETCOLOR)
        MyBase.SetAt(index, data)
        DataSet.Instance().CommandManager.Add(New CppSendNetc)
    End Sub
    Public Overrides Sub FromArray(ByRef datas() As Common.NETCOLOR_MODULE.NETCOLOR)
        MyBase.FromArray(datas)
        DataSet.Instance().CommandManager.Add(New CppSendNetc)
    End Sub
    Public Overrides Function Clone() As Object
        Dim temp As New UniqueNetcCollection
        ' Element 0 is skipped; every copied element passes through the overridden Add and queues
        ' its own CppSendNetc.
        For i As Integer = 1 To Me._datas.Count - 1
            'ファイル毎のコマンドがインスタンス生成時に実行されるため、
            'データセット生成時の同期化が不要である
            temp.Add(DirectCast(Me._datas(i).Clone, Common.NETCOLOR_MODULE.NETCOLOR))
        Next
        Return temp
    End Function
End Class
End Namespace
