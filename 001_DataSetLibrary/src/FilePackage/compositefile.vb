' Groups several primitive files so they load, save, copy and dispose as one. Load and Save visit
' the files in list order and stop at the first one that returns False, leaving the later files
' untouched.
Namespace FilePackage

Public Class CompositeFile
    Inherits PrimitiveFile

    Private _files As New System.Collections.Generic.List(Of PrimitiveFile)
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    Public Sub New()
    End Sub

    ''' <summary>
    ''' 複製します。
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim newFile As New CompositeFile

        ' _filesをコピーする
        For Each p In _files
            ' Each child is copied through its own Clone, so the copy is only as deep as each
            ' child's Clone makes it.
            newFile._files.Add(CType(p.Clone, PrimitiveFile))
        Next
        Return newFile
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        '' Releaseビルドを通すための措置です。
        Return Nothing
    End Function

    ''' <summary>
    ''' 読み込みします。
    ''' </summary>
    Public Overrides Function Load() As Boolean
        For Each p As PrimitiveFile In _files
            If (p.Load() = False) Then
                Return False
            End If
        Next p
        Return True
    End Function

    ''' <summary>
    ''' 保存します。
    ''' </summary>
    Public Overrides Function Save() As Boolean
        For Each p As PrimitiveFile In _files
            If (p.Save() = False) Then
                Return False
            End If
        Next p
        Return True
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)
            _files.Clear()
        End If
        ' The flag is set even on repeated calls, so later calls skip both the base Dispose and
        ' the list clear.
        Me.disposedValue = True
    End Sub

End Class
End Namespace
