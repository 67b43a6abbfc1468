''' <summary>
''' The lists that the DRC windows fill their layer, stack and check choices from, made for one
''' window or tab page (base). The DRC windows' own parts that read the lists are not in the
''' build yet; only what the built parts call stands here.
''' </summary>
Public Class ListData
    Private _Base As Object

    Public Sub New(ByVal base As Object)
        _Base = base
    End Sub
End Class
