Imports Common
Imports Common.Structures_MODULE
Imports System
Imports DataSetLibrary.Command

Namespace FilePackage
''' <summary>
''' Viatbl2 table whose Add, SetAt, FromArray and Sort call the Viatbl2Collection base and then
''' queue a CppSendVia2 command.
''' </summary>
Public Class UniqueViatbl2Collection
    Inherits Viatbl2Collection
    ''' <summary>
    ''' Unlike the other overrides here, Clear only calls the base and queues no command.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
    End Sub
    Public Overrides Sub Add(ByVal data As Viatbl2)
        MyBase.Add(data)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendVia2
        cm.Add(cmd)
    End Sub

    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As Viatbl2)
        MyBase.SetAt(index, data)
        'Command.CmFacade Replace Via2 FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendVia2
        cm.Add(cmd)
    End Sub
    Public Overrides Sub FromArray(ByRef datas() As Viatbl2)
        MyBase.FromArray(datas)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendVia2
        cm.Add(cmd)
    End Sub
    Public Overrides Sub Sort()
        MyBase.Sort()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendVia2
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' Rebuilds through Add from index 1, so element 0 is not copied, and each Add queues a
    ''' CppSendVia2.
    ''' </summary>
    Public Overrides Function Clone() As Object

        Dim uniqueViatbl2s As New UniqueViatbl2Collection()
        For i As Integer = 1 To Me._datas.Count - 1
            uniqueViatbl2s.Add(DirectCast(Me._datas(i).Clone(), Viatbl2))
        Next i
        Return uniqueViatbl2s
    End Function
End Class
End Namespace
