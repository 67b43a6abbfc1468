''' <summary>
''' Exposes a CheckBox through Check1, returning whatever instance was last stored in _check.
''' </summary>
Friend Class EDIT_Z
    Public Property Check1() As System.Windows.Forms.CheckBox
        Get
            Return _check
        End Get
        Set(ByVal value As System.Windows.Forms.CheckBox)
            _check = value
        End Set
    End Property
End Class
