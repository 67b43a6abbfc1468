''' <summary>
''' Holds a file name for subclasses, which must implement load and save; this base does no file
''' access itself.
''' </summary>
Public MustInherit Class FileBuilder

#Region " Prop "
    Public Property FileName() As String
        Get
            Return _filename
        End Get
        Set(value As String)
            _filename = value
        End Set
    End Property
    Private _filename As String
#End Region

#Region " Method "

    Public MustOverride Sub load()
    Public MustOverride Sub save()

#End Region

End Class
