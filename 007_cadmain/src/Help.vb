''' <summary>
''' The DRC windows' help panel (GBHelp), shown beside a check's row. Its pages are not in the
''' build yet; only what the built parts call stands here.
''' </summary>
Public Class Help
    Inherits System.Windows.Forms.UserControl
End Class
