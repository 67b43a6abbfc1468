' Parameters for prototype equipment. The parameterless Load only shows a message pointing to
' Load(index), which returns False for every index, and CreateBuilder returns Nothing.
Namespace FilePackage
''' <summary>
''' プロト機器のパラメータクラス
''' </summary>
Public Class PrtUtilityFile
    Inherits BaseFile


    Public Overrides Function Load() As Boolean
        MsgBox("Load(index)を使用してください")
        Return False
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        Return Nothing
    End Function

    Public Overloads Function Load(ByVal index As Integer) As Boolean
        Return False
    End Function

End Class
End Namespace
