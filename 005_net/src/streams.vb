Imports Common
Public Module streams
    Public Sub WriteTest(ByVal fileName As String, Optional ByVal Delete As Boolean = True)
        Dim fi As System.IO.FileInfo
        fi = New System.IO.FileInfo(fileName)
        ' This tests the ReadOnly flag of an existing file, whatever other attributes are set; a
        ' missing file gives all flags set. The file is still deleted afterwards.
        If fi.Exists AndAlso (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(UpgradeUtility.ResourcesGetString(4910), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
        End If
        If Delete Then FileUtility.FileDelete(fileName)
    End Sub
End Module
