Imports Common
Imports Common.S_TBL_MODULE
Imports DataSetLibrary.Command
Namespace FilePackage
''' <summary>
''' S_TBL table whose changing overrides call the StackCollection base first and then queue a
''' CppSendStack command on DataSet.Instance.CommandManager, so every change is followed by a
''' pending command.
''' </summary>
Public Class UniqueStackCollection
    Inherits StackCollection

    Public Overrides Sub Sort()
        MyBase.Sort()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)
    End Sub
    Public Overrides Sub Add(ByVal data As S_TBL)
        MyBase.Add(data)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' The command is queued before loading, so it is pending even when the base Load fails.
    ''' </summary>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)
        Return MyBase.Load(filename)

    End Function

    Public Overrides Sub Clear()
        MyBase.Clear()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)
    End Sub
    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As S_TBL)

        MyBase.SetAt(index, data)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)

    End Sub
    Public Overrides Sub FromArray(ByRef datas() As S_TBL)
        MyBase.FromArray(datas)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendStack
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' Rebuilds through Add starting at index 1, so element 0 is not copied from this table, and
    ''' each Add queues one CppSendStack.
    ''' </summary>
    Public Overrides Function Clone() As Object

        Dim uniqueStacks As New UniqueStackCollection()
        For i As Integer = 1 To Me._datas.Count - 1
            uniqueStacks.Add(DirectCast(Me._datas(i).Clone(), S_TBL))
        Next i
        Return uniqueStacks

    End Function
End Class
End Namespace
