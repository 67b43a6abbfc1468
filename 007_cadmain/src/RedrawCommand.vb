Option Strict Off
Option Explicit On

Imports DataSetLibrary.Command
Imports DataSetLibrary.FilePackage
''' <summary>
''' 再描画を実行するコマンドである
''' </summary>
Public Class RedrawCommand
    Inherits Command

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        _key = CommandKey.ReDraw
    End Sub

    ''' <summary>
    ''' 再描画を実施する
    ''' </summary>
    ''' <remarks>実行されると再描画処理を行う</remarks>
    Public Overrides Sub Execute()
        ' Only forwards to DISP_TF_DT_CALL with mode 3.
        Call DISP_TF_DT_CALL(3, 0)
    End Sub
End Class
