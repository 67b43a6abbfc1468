Imports DataSetLibrary.Command

Namespace FilePackage
Public Class UniqueBfixCollection
    Inherits BfixCollection


    ''' <summary>
    ''' Each mutating override runs the base call first and then queues a CppSendBfdata command, so
    ''' nothing is queued if the base call throws.
    ''' </summary>
    Public Overrides Sub Add(ByVal data As Global.Common.BFIndex_MODULE.BFIndex)
        MyBase.Add(data)
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)
    End Sub

    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As Common.BFIndex_MODULE.BFIndex)
        MyBase.SetAt(index, data)
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)
    End Sub
    Public Overrides Sub Clear()
        MyBase.Clear()
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)
    End Sub
    Public Overrides Sub FromArray(ByRef datas() As Common.BFIndex_MODULE.BFIndex)
        MyBase.FromArray(datas)
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)
    End Sub
    Public Overrides Sub Sort()
        MyBase.Sort()
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)
    End Sub
    Public Overrides Function Load(ByRef filename As String) As Boolean

        ' The command is queued before the base load runs, so it stays in the queue even when Load
        ' returns False or throws.
        DataSet.Instance().CommandManager.Add(New CppSendBfdata)

        Return MyBase.Load(filename)
    End Function
    Public Overrides Function Clone() As Object
        Dim temp As New UniqueBfixCollection
        ' Copying starts at index 1, so element 0 is not copied; each Add goes through the
        ' override above and queues one CppSendBfdata per element.
        For i As Integer = 1 To Me._datas.Count - 1
            'ファイル毎のコマンドがインスタンス生成時に実行されるため、
            'データセット生成時の同期化が不要である
            temp.Add(DirectCast(Me._datas(i).Clone, Common.BFIndex_MODULE.BFIndex))
        Next
        Return temp
    End Function
End Class
End Namespace
