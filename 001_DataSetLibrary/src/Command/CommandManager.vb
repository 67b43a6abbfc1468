' CommandManager queues pending sends to CppFacade, with at most one command per CommandKey, and
' runs them later in key order. Add applies merge rules for table row updates. Execute runs every
' queued command and then empties the queue. ExecuteCppSend runs only a fixed list of keys. Most
' command classes below read their table from DataSet.ActiveBaseFile or ActiveBoardFile only when
' Execute runs, so a command queued early still sends the data current at run time. CppSendTfdt
' differs: it carries the rows it was given.
Option Strict On
Option Explicit On

Namespace Command
''' <summary>
''' コマンドの登録、組み替え、実行し、コマンド管理を行う
''' </summary>
''' <remarks>
''' Execute 実行操作が行われた時もしくは、コマンドの数が前回登録数を超えた時に共有リソースへのアクセスが行われ、CPP 操作が行える。
''' </remarks>
Public Class CommandManager
    Implements IDisposable
    ''' <summary>
    ''' Keying by CommandKey allows only one pending command per key, and the SortedDictionary's
    ''' ascending key order is the execution priority used by Execute().
    ''' </summary>
    Private _commands As SortedDictionary(Of CommandKey, Command)
    ''' <summary>
    ''' True only while Execute() runs; Add silently drops commands during that time.
    ''' </summary>
    Private _cmdLock As Boolean = False

    ''' <summary>
    ''' Returns the live dictionary, not a copy, so changes made through it skip the merge rules in
    ''' Add.
    ''' </summary>
    Public ReadOnly Property Commands() As Generic.SortedDictionary(Of CommandKey, Command)
        Get
            Return Me._commands
        End Get
    End Property

    Public Sub New()
        Me._commands = New Generic.SortedDictionary(Of CommandKey, Command)()
    End Sub

    ''' <summary>
    ''' Rules: a CppSendTfdt is dropped if CppSendTfdtAll is already queued, otherwise it merges
    ''' into a queued CppSendTfdt. A CppSendTfdtAll removes any queued CppSendTfdt. Any other key
    ''' replaces its earlier command. Example: Add Tfdt(3,a), then Tfdt(5,b), queues one command
    ''' holding rows 3 and 5; adding TfdtAll afterwards leaves only TfdtAll.
    ''' </summary>
    Public Sub Add(ByRef myCommand As Command)
        If Me._cmdLock = True Then Return
        If myCommand.Key = CommandKey.CppSendTfdt Then
            If Me._commands.ContainsKey(CommandKey.CppSendTfdtAll) = True Then Return

            Dim cmd As Command = Nothing
            If Me._commands.TryGetValue(CommandKey.CppSendTfdt, cmd) = True Then
                ' Rows from the new command overwrite rows with the same index in the queued one,
                ' and the new command object is then discarded.
                CType(cmd, CppSendTfdt).AddRange(CType(myCommand, CppSendTfdt))
                Return
            End If
        ElseIf myCommand.Key = CommandKey.CppSendTfdtAll Then
            Me._commands.Remove(CommandKey.CppSendTfdt)
        End If
        ' Indexer assignment replaces an existing entry instead of throwing on a duplicate key.
        Me._commands(myCommand.Key) = myCommand
    End Sub

    ''' <summary>
    ''' コマンド登録を削除する
    ''' </summary>
    ''' <param name="myKey">削除するコマンドのキー値</param>
    Public Sub Remove(ByRef myKey As CommandKey)
        Dim cmd As Command = Nothing
        If Me._commands.TryGetValue(myKey, cmd) = True Then
            Me._commands.Remove(myKey)
        End If
    End Sub

    ''' <summary>
    ''' コマンドの部分登録をすべて削除する
    ''' </summary>
    Public Sub Clear()
        Me._commands.Clear()
    End Sub

    ''' <summary>
    ''' 全てのコマンドを優先度順に Execute 実行し、コマンド登録もクリアーする
    ''' </summary>
    ''' <remarks>
    ''' この操作を行っている最中に、コマンドの登録が行えないように、lock True に設定する
    ''' </remarks>
    Public Sub Execute()
        ' SortedDictionary enumerates in ascending CommandKey order, which gives the priority
        ' order. If a command throws, the lock is released and the registrations are kept.
        Me._cmdLock = True
        Try
            ' The lock blocks Add during this loop, but a command that calls Remove or Clear would
            ' change the dictionary under the enumeration.
            For Each cmd As KeyValuePair(Of CommandKey, Command) In Me._commands
                cmd.Value.Execute()
            Next cmd
        Finally
            Me._cmdLock = False
        End Try
        Me._commands.Clear()
    End Sub

    ''' <summary>
    ''' Execute の部分実行
    ''' </summary>
    ''' <param name="myKey">実行する対象のキー値</param>
    Public Sub Execute(ByRef myKey As CommandKey)
        ' The command is removed only after Execute returns, so one that throws stays queued; this
        ' overload does not set the lock.
        Dim cmd As Command = Nothing
        If Me._commands.TryGetValue(myKey, cmd) = True Then
            cmd.Execute()
            Me._commands.Remove(myKey)
        End If
    End Sub

    ''' <summary>
    ''' CPP_NET_FACADE と Equal に関連のある全ての Tbl データの実行
    ''' </summary>
    Public Sub ExecuteCppSend()
        ' The array is built once per instance; keys run in array order, not dictionary order.
        ' Netc, Nets, Sig and Via2 commands are not run here and stay queued.
        Static CppSendKeys() As CommandKey = New CommandKey() {CommandKey.CppSendTfix, CommandKey.CppSendTfdt, CommandKey.CppSendTfdtAll _
                , CommandKey.CppSendBfdata, CommandKey.CppSendApt, CommandKey.CppSendStack, CommandKey.CppSendLayer}
        For Each key As CommandKey In CppSendKeys
            Dim cmd As Command = Nothing
            If Me._commands.TryGetValue(key, cmd) = True Then
                cmd.Execute()
                Me._commands.Remove(key)
            End If
        Next key
    End Sub

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Clears the queue on the first call only; later calls change nothing.
        If Me.disposedValue = False Then
            Me.Clear()
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' このコードは、破棄可能パターンを正しく実装できるように Visual Basic によって追加されました。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには
End Class

#Region "CommandSend Derived"
Friend Class CppSendApt
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendApt
    End Sub

    Public Overrides Sub Execute()
        ' The Apt list is copied to an array at run time, so rows added after queuing are still
        ' sent.
        Dim datas() As Common.DCAPT_MODULE.DCAPT = DataSet.ActiveBaseFile().Apt.ToArray()
        MyClass._cppFacade.CppSetFileDataBaseApt(datas)
    End Sub
End Class

Friend Class CppSendBfdata
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendBfdata
    End Sub

    Public Overrides Sub Execute()
        MyClass._cppFacade.CppSetFileDataBaseBfdata(DataSet.ActiveBaseFile().Bfix._datas _
                                              , DataSet.ActiveBaseFile().Bfdt._datas)
    End Sub
End Class

Friend MustInherit Class CppSendCommand
    Inherits Command

    ''' <summary>
    ''' The field initializer runs before the derived constructor body, so every command holds the
    ''' facade of the DataSet instance at creation time.
    ''' </summary>
    Protected _cppFacade As CppFacade = DataSet.Instance().CppFacade

    Public Sub New()
    End Sub
End Class

Friend Class CppSendLayer
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendLayer
    End Sub

    Public Overrides Sub Execute()
        MyClass._cppFacade.CppSetFileDataBaseLayer(DataSet.ActiveBaseFile().PLayer._datas)
    End Sub
End Class

Friend Class CppSendNetc
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendNetc
    End Sub

    Public Overrides Sub Execute()
        ' Nothing is sent while Netc is empty or its first row has col 0.
        If DataSet.ActiveBoardFile().Netc.Count = 0 OrElse DataSet.ActiveBoardFile().Netc._datas(0).col = 0 Then Return
        MyClass._cppFacade.CppSetFileDataBaseNetc(DataSet.ActiveBoardFile().Netc._datas)
    End Sub
End Class

Friend Class CppSendNets
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendNets
    End Sub

    Public Overrides Sub Execute()
        MyClass._cppFacade.CppSetFileDataBaseNets(DataSet.ActiveBoardFile().Nets._datas)
    End Sub
End Class

Friend Class CppSendSig
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendSig
    End Sub

    Public Overrides Sub Execute()
    End Sub
End Class

Friend Class CppSendStack
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendStack
    End Sub

    Public Overrides Sub Execute()
        MyClass._cppFacade.CppSetFileDataBaseStack(DataSet.ActiveBaseFile().Stack._datas)
    End Sub
End Class

Friend Class CppSendTfdtAll
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendTfdtAll
    End Sub

    Public Overrides Sub Execute()
        ' Sends the whole Tfdt table with no Tfix table, a count of -1 and no index array.
        ' CppSendTfdt instead passes an explicit count and explicit indexes.
        MyClass._cppFacade.CppSetFileDataBaseTfdata(Nothing, DataSet.ActiveBaseFile().Tfdt._datas, -1, Nothing)
    End Sub
End Class

Friend Class CppSendTfdt
    Inherits CppSendCommand

    ''' <summary>
    ''' Pending rows keyed by row index; a repeated index keeps only the latest data.
    ''' </summary>
    Private _datas As Generic.Dictionary(Of Integer, Common.TFDATA_MODULE.TFDATA)

    Public Sub New(ByVal index As Integer, ByVal data As Common.TFDATA_MODULE.TFDATA)
        MyClass._key = CommandKey.CppSendTfdt
        Me._datas = New Generic.Dictionary(Of Integer, Common.TFDATA_MODULE.TFDATA)()
        Me._datas.Add(index, data)
    End Sub

    Public Sub AddRange(ByVal obj As CppSendTfdt)
        For Each item As KeyValuePair(Of Integer, Common.TFDATA_MODULE.TFDATA) In obj._datas
            Me._datas(item.Key) = item.Value
        Next item
    End Sub

    ''' <summary>
    ''' Flattens the dictionary into two parallel arrays so each index stays at the same position as
    ''' its row. Example: {3:a, 5:b} gives [3,5] and [a,b] with count 2. An empty dictionary sends
    ''' nothing.
    ''' </summary>
    Public Overrides Sub Execute()
        If 0 < Me._datas.Count = False Then Return
        Dim index_arr(Me._datas.Count - 1) As Integer
        Dim data_arr(Me._datas.Count - 1) As Common.TFDATA_MODULE.TFDATA
        Dim count As Integer = 0
        With DataSet.ActiveBoardFile().Tfdt
            For Each item As KeyValuePair(Of Integer, Common.TFDATA_MODULE.TFDATA) In Me._datas
                index_arr(count) = item.Key
                data_arr(count) = item.Value
                count += 1
            Next item
            MyClass._cppFacade.CppSetFileDataBaseTfdata(Nothing, data_arr, data_arr.Count(), index_arr)
        End With
    End Sub
End Class

Friend Class CppSendTfix
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendTfix
    End Sub

    Public Overrides Sub Execute()
        ' Sends only the Tfix table through the same facade call that CppSendTfdtAll uses for
        ' Tfdt.
        MyClass._cppFacade.CppSetFileDataBaseTfdata(DataSet.ActiveBaseFile().Tfix._datas, Nothing, -1, Nothing)
    End Sub
End Class


Friend Class CppSendVia2
    Inherits CppSendCommand

    Public Sub New()
        MyClass._key = CommandKey.CppSendVia2
    End Sub

    Public Overrides Sub Execute()
        ' Passes the VI_TBL rows together with its nVI_TBL value from the active board file's
        ' PtnValues.
        With DataSet.ActiveBoardFile()
            MyClass._cppFacade.CppSetFileDataBaseVia2(.PtnValues.VI_TBL._datas, .PtnValues.VI_TBL.nVI_TBL)
        End With
    End Sub
End Class
#End Region
End Namespace
