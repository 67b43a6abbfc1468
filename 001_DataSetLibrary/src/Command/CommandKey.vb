Namespace Command
''' <summary>
''' コマンドのキー値。CommandManager は値の小さい順に Execute する
''' </summary>
''' <remarks>
''' 1:cpp.net_Facade.cppSetFileDatabaseT操作 2:その他 cpp.net_Facade.cppSetFileDatabase操作 3:再描画
''' </remarks>
Public Enum CommandKey
    DefaultCommand
    CppSendTfix
    CppSendTfdt
    CppSendTfdtAll
    CppSendBfdata
    CppSendApt
    CppSendStack
    CppSendLayer
    CppSendNets
    CppSendNetc
    CppSendSig
    CppSendVia2
    cmduan
    ReDraw
End Enum
End Namespace
