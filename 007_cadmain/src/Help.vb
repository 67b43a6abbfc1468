''' <summary>
''' The DRC windows' help panel (GBHelp), shown beside a check's row: one page av(n) a check,
''' shown one at a time. The pages' pictures are not in the repository: the pages stand blank.
''' </summary>
Public Class Help
    Inherits System.Windows.Forms.UserControl

    Public av(ListData.spno + 1) As Panel

    Public Sub New()
        Me.Size = New Size(300, 200)
        Me.BorderStyle = BorderStyle.FixedSingle
        For i As Integer = 0 To av.Length - 1
            av(i) = New Panel
            av(i).Dock = DockStyle.Fill
            av(i).Visible = False
            Me.Controls.Add(av(i))
        Next
    End Sub
End Class
