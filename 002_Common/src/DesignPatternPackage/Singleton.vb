Namespace DesignPatternPackage
''' <summary>
''' Created lazily on the first call to Instance; every later call returns that same object.
''' </summary>
Public Class Singleton
    Private Shared _instance As Singleton

    Private Sub New()
        ' constructor which can not be called from outside of the class
    End Sub

    Public Shared Function Instance() As Singleton
        If _instance Is Nothing Then
            _instance = New Singleton()
        End If
        Return _instance
    End Function

End Class
End Namespace
