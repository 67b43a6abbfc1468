Partial Class EDIT_Z
    Inherits System.Windows.Forms.Form

    Private _check As New System.Windows.Forms.CheckBox
End Class
