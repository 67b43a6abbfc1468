Imports Common.NETPARA_MODULE
Imports Common
Imports DataSetLibrary.Command

Namespace FilePackage
Public Class UniqueNetsCollection
    Inherits NetsCollection

    ''' <summary>
    ''' The sorted flag is kept in the SFLG field of element 0, so the collection must hold at least
    ''' that element before this property is read or set.
    ''' </summary>
    Public Property IsSorted() As Boolean
        Get
            Return Me._datas(0).SFLG <> 0
        End Get
        Set(ByVal value As Boolean)
            Me._datas(0).SFLG = value
        End Set
    End Property

    Public Overrides Sub Sort()
        MyBase.Sort()
        ' The flag is set only after the base sort returns, and it is already set when CppSendNets
        ' is queued.
        Me.IsSorted = True
        DataSet.Instance().CommandManager.Add(New CppSendNets)
    End Sub
    Public Overrides Sub Add(ByVal data As Common.NETPARA_MODULE.NETPARA)
        MyBase.Add(data)
        DataSet.Instance().CommandManager.Add(New CppSendNets)
    End Sub
    Public Overrides Function Load(ByRef filename As String) As Boolean
        DataSet.Instance().CommandManager.Add(New CppSendNets)
        Return MyBase.Load(filename)
    End Function
    Public Overrides Sub Clear()
        MyBase.Clear()
        DataSet.Instance().CommandManager.Add(New CppSendNets)
    End Sub

    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As Common.NETPARA_MODULE.NETPARA)
        MyBase.SetAt(index, data)
        DataSet.Instance().CommandManager.Add(New CppSendNets)
    End Sub
    Public Sub SetRepOut(ByVal index As Integer, ByVal data As Byte)
        Dim netdata As NETPARA
        ' Reads the entry, changes only RepOut and writes it back through SetAt, so the edit also
        ' queues a CppSendNets.
        netdata = GetAt(index)
        netdata.RepOut = data
        SetAt(index, netdata)
    End Sub
    Public Overrides Sub FromArray(ByRef datas() As Common.NETPARA_MODULE.NETPARA)
        MyBase.FromArray(datas)
        DataSet.Instance().CommandManager.Add(New CppSendNets)
    End Sub
    Public Overrides Function Clone() As Object
        Dim temp As New UniqueNetsCollection
        ' Copying starts at index 1, so this loop does not carry over element 0 or the SFLG flag
        ' kept there.
        For i As Integer = 1 To Me._datas.Count - 1
            'ファイル毎のコマンドがインスタンス生成時に実行されるため、
            'データセット生成時の同期化が不要である
            temp.Add(DirectCast(Me._datas(i).Clone, Common.NETPARA_MODULE.NETPARA))
        Next
        Return temp
    End Function
End Class
End Namespace
