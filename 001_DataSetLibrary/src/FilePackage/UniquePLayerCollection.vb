Imports DataSetLibrary.Command

Namespace FilePackage
Public Class UniquePLayerCollection
    Inherits PLayerCollection

    ''' <summary>
    ''' Each mutating override (FromArray, Add, Clear, SetAt and Sort) runs the base operation and
    ''' then queues CppSendLayer.
    ''' </summary>
    Public Overrides Sub FromArray(ByRef datas() As Common.P_TBL_MODULE.P_TBL)
        MyBase.FromArray(datas)
        DataSet.Instance().CommandManager.Add(New CppSendLayer)
    End Sub
    Public Overrides Function Load(ByRef filename As String) As Boolean

        ' The layer send is queued before the base load, so it stays queued even if loading fails.
        DataSet.Instance().CommandManager.Add(New CppSendLayer)

        Return MyBase.Load(filename)
    End Function
    Public Overrides Sub Add(ByVal data As Common.P_TBL_MODULE.P_TBL)
        MyBase.Add(data)
        DataSet.Instance().CommandManager.Add(New CppSendLayer)
    End Sub
    Public Overrides Sub Clear()
        MyBase.Clear()
        DataSet.Instance().CommandManager.Add(New CppSendLayer)
    End Sub
    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As Common.P_TBL_MODULE.P_TBL)
        MyBase.SetAt(index, data)
        DataSet.Instance().CommandManager.Add(New CppSendLayer)
    End Sub
    '層データをソートする
    Public Overrides Sub Sort()
        MyBase.Sort()
        DataSet.Instance().CommandManager.Add(New CppSendLayer)
    End Sub
    Public Overrides Function Clone() As Object
        Dim temp As New UniquePLayerCollection
        ' Index 0 is left out of the copy; each Add call below queues a further CppSendLayer
        ' through the override.
        For i As Integer = 1 To Me._datas.Count - 1
            'ファイル毎のコマンドがインスタンス生成時に実行されるため、
            'データセット生成時の同期化が不要である
            temp.Add(DirectCast(Me._datas(i).Clone, Common.P_TBL_MODULE.P_TBL))
        Next
        Return temp
    End Function
End Class
End Namespace
