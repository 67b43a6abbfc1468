' Base for visitors over NETPARA records that starts processing at index 1, skipping index 0.
' After the run, PostProcess queues a CppSendNets command on the shared command manager.
Imports DataSetLibrary.Common.NETCONNECT_ENUM
Namespace FilePackage

    ''' <summary>
    ''' Versin0.6以降の形式で作りこみを行う
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class DoSomethingNets
        Inherits DoSomethingPrimitiveData(Of Common.NETPARA_MODULE.NETPARA)

        Public Sub New()
            _startIndex = 1
        End Sub
        Public Overrides Sub PostProcess()
            MyBase.PostProcess()

            DataSet.Instance.CommandManager.Add(New Command.CppSendNets)
        End Sub
    End Class
End Namespace
