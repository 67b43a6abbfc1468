Imports Common
Imports Common.TFIndex_Module
Imports DataSetLibrary.Command
Namespace FilePackage
''' <summary>
''' TFIndex table whose changing overrides call the TfixCollection base and then queue a CppSendTfix
''' command; single-record and bulk operations queue the same command type.
''' </summary>
Public Class UniqueTfixCollection
    Inherits TfixCollection
    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As TFIndex)

        MyBase.SetAt(index, data)
        'Command.CmFacade Replace Tfix FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)

    End Sub

    Public Overrides Sub FromArray(ByRef datas() As TFIndex)
        MyBase.FromArray(datas)
        'Command.CmFacade Copy TF_IX FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)

    End Sub

    Public Overrides Sub Add(ByVal data As TFIndex)
        MyBase.Add(data)
        'Command.CmFacade Insert Tfix FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)
    End Sub

    Public Overrides Sub Clear()

        MyBase.Clear()
        'Command.CmFacade Clear Tfix FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)

    End Sub

    ''' <summary>
    ''' Resets entry 0 to SP 0, EP 99, flg 1, ch 0 through SetAt, which queues a command, and then
    ''' clears flags with Setflg, reading current flags from TF_IX.
    ''' </summary>
    Public Sub Initialize()
        Dim i As Integer
        Dim TfIx As New TFIndex
        With TfIx
            .SP = 0
            .EP = 99
            .flg = 1
            .ch = 0
        End With
        SetAt(0, TfIx)

        ' Entries 1 to 255 are cleared only when TF_IX shows flg 1, entries 257 to 299 are always
        ' cleared, and entry 256 is left as it is.
        For i = 1 To 299
            If TF_IX(i).flg = 1 And i < 256 Then Setflg(i, 0)
            If i > 256 Then Setflg(i, 0)
        Next i

    End Sub

    Public Overrides Sub Sort()
        MyBase.Sort()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' The command is queued before the base Load runs, whatever Load returns.
    ''' </summary>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfix
        cm.Add(cmd)
        Return MyBase.Load(filename)
    End Function
    ''' <summary>
    ''' Copies every element from index 0 through Add, which queues one CppSendTfix per element.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim uniqueTfixs As New UniqueTfixCollection()
        For i As Integer = 0 To Me._datas.Count - 1
            uniqueTfixs.Add(DirectCast(Me._datas(i).Clone(), TFIndex))
        Next i
        Return uniqueTfixs
    End Function
End Class
End Namespace
