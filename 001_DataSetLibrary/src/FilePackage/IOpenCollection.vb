Namespace FilePackage
    ''' <summary>
    ''' ファイルに保存されるデータのコレクションが持つ Load,Save
    ''' </summary>
    Public Interface IOpenCollection(Of ItemType)
        Sub Clear()
        ''' <summary>
        ''' Returns the interface type, so a caller can copy any implementation without knowing its
        ''' concrete class.
        ''' </summary>
        Function Clone() As IOpenCollection(Of ItemType)
        ''' <summary>
        ''' Load and Save report the outcome as a Boolean for the named file.
        ''' </summary>
        Function Load(ByRef filename As String) As Boolean
        Function Save(ByRef filename As String) As Boolean
    End Interface
End Namespace
