Imports Common
Imports DataSetLibrary.Command
Namespace FilePackage
''' <summary>
''' TFDATA table in which bulk changes (Sort, Load, Clear, FromArray) queue CppSendTfdtAll, while
''' single-record changes queue CppSendTfdt with the index and the record.
''' </summary>
Public Class UniqueTfdtCollection
    Inherits TfdtCollection
    Public Overrides Sub Sort()
        MyBase.Sort()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfdtAll
        cm.Add(cmd)

    End Sub

    Public Overrides Sub Add(ByVal data As TFDATA_MODULE.TFDATA)
        MyBase.Add(data)
        'Command.CmFacade Insert Tfdt FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        ' The added record is the last element, so its index is Count - 1.
        Dim cmd As Command.Command = New Command.CppSendTfdt(Me._datas.Count() - 1, Me._datas(Me._datas.Count - 1))
        cm.Add(cmd)
    End Sub

    Public Overrides Function Load(ByRef filename As String) As Boolean
        Dim cm As CommandManager = DataSet.Instance.CommandManager

        Dim cmd As Command.Command = New Command.CppSendTfdtAll
        cm.Add(cmd)
        Return MyBase.Load(filename)

    End Function
    ''' <summary>
    ''' Works on the active board file's Tfdt collection rather than on this instance: it clears
    ''' that collection and then calls ReDimDatas with False and 10000.
    ''' </summary>
    Public Sub Initialize()
        DataSet.ActiveBoardFile.Tfdt.Clear()
        DataSet.ActiveBoardFile.Tfdt.ReDimDatas(False, 10000)
    End Sub

    Public Overrides Sub Clear()

        MyBase.Clear()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfdtAll
        cm.Add(cmd)

    End Sub

    ''' <summary>
    ''' Zeroes psg in every record without queuing any command.
    ''' </summary>
    Public Sub ClearPsg()
        Dim i As Integer
        For i = 0 To _datas.Count - 1
            _datas(i).psg = 0
        Next
    End Sub

    ''' <summary>
    ''' Marks records from srec up to but not including erec with setpsg, and erec -1 means no upper
    ''' bound. The walk stops at a record with flg 0, or with flg and RID both at or below 0. A
    ''' record with IID 9 is not marked, and the walk jumps to its R0 index. A record with RID 1 or
    ''' 4 is the last one marked. Example: srec 10, erec -1, and record 10 has RID 4, so only record
    ''' 10 is marked. Each marked record queues its own CppSendTfdt.
    ''' </summary>
    Public Sub SetPsg(ByVal srec As Integer, ByVal erec As Integer, ByVal setpsg As Short)



        If erec = -1 Then erec = Integer.MaxValue
        While srec < erec
            If _datas(srec).flg <= 0 And _datas(srec).RID <= 0 Then Exit While
            If _datas(srec).flg = 0 Then Exit While
            If _datas(srec).IID = 9 Then
                srec = _datas(srec).R0
            Else
                If _datas(srec).RID = 1 Or _datas(srec).RID = 4 Then erec = srec + 1

                _datas(srec).psg = setpsg
                Dim cm As CommandManager = DataSet.Instance.CommandManager
                Dim cmd As Command.Command = New Command.CppSendTfdt(srec, Me._datas(srec))
                cm.Add(cmd)
                srec = srec + 1

            End If
        End While

    End Sub

    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As TFDATA_MODULE.TFDATA)
        MyBase.SetAt(index, data)
        'Command.CmFacade Replace Tfdt FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfdt(index, Me._datas(index))
        cm.Add(cmd)

    End Sub
    ''' <summary>
    ''' Replaces the record directly and queues nothing; SetCmdAdd queues a full CppSendTfdtAll on
    ''' its own.
    ''' </summary>
    Public Sub SetAts(ByVal index As Integer, ByVal data As TFDATA_MODULE.TFDATA)
        Me._datas(index) = data

    End Sub
    Public Sub SetCmdAdd()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfdtAll
        cm.Add(cmd)

    End Sub

    Public Overrides Sub FromArray(ByRef datas() As TFDATA_MODULE.TFDATA)
        MyBase.FromArray(datas)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendTfdtAll
        cm.Add(cmd)

    End Sub

    ''' <summary>
    ''' Copies from index 0 through Add, so each record queues a CppSendTfdt on the copy.
    ''' </summary>
    Public Overrides Function Clone() As Object

        Dim uniqueTfdts As New UniqueTfdtCollection()
        For i As Integer = 0 To Me._datas.Count - 1
            uniqueTfdts.Add(DirectCast(Me._datas(i).Clone(), TFDATA_MODULE.TFDATA))
        Next i
        Return uniqueTfdts
    End Function

End Class
End Namespace
