Imports Common
Public Module streams
    Public Sub WriteTest(ByVal fileName As String, Optional ByVal Delete As Boolean = True)
        Dim fi As System.IO.FileInfo
        fi = New System.IO.FileInfo(fileName)
        ' This is an exact match, so it holds only when ReadOnly is the sole attribute. The file
        ' is still deleted afterwards.
        If fi.Attributes = System.IO.FileAttributes.ReadOnly Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(UpgradeUtility.ResourcesGetString(4910), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
        End If
        If Delete Then FileUtility.FileDelete(fileName)
    End Sub
End Module
