Namespace Res

    ''' <summary>
    ''' .resx 文字列リソース (Res.resx) へのアクセス.
    ''' </summary>
    Friend Class Res

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Common.Res", GetType(Res).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
    End Class
End Namespace
