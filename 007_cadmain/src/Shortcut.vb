''' <summary>
''' The option page of the key commands (Settings\KeyAction, KeyConfig): each command with its
''' keys; a key pressed on a selected command becomes its key, unless another command has it.
''' The keys are saved with the system settings when the program ends.
''' </summary>
Public Class Shortcut
    Inherits System.Windows.Forms.UserControl

    Private WithEvents lvwKey As New ListView

    Public Sub New()
        With lvwKey
            .View = View.Details
            .FullRowSelect = True
            .MultiSelect = False
            .HideSelection = False
            .Dock = DockStyle.Fill
            .Columns.Add(Common.UpgradeUtility.ResourcesGetString(9373), 200)
            .Columns.Add("Key", 200)
        End With
        Me.Controls.Add(lvwKey)
        For Each pi As Reflection.PropertyInfo In GetType(CommandData).GetProperties()
            If pi.Name = "KeyAccess" Then Continue For
            lvwKey.Items.Add(pi.Name).SubItems.Add(KeyText(CType(pi.GetValue(KeyConfig(), Nothing), KeyData)))
        Next
    End Sub

    Private Function KeyText(ByVal data As KeyData) As String
        Dim s As New List(Of String)
        For Each k As KeyData.KeySet In data.Datas
            s.Add(k.GetString())
        Next
        Return String.Join(", ", s.ToArray)
    End Function

    Private Sub lvwKey_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvwKey.KeyDown
        If lvwKey.SelectedItems.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.ControlKey, Keys.ShiftKey, Keys.Menu, Keys.Up, Keys.Down
                Exit Sub
        End Select
        Dim data As New KeyData(e.Modifiers, e.KeyCode)
        e.Handled = True
        If KeyConfig().CheckShortcut(data) Then Exit Sub
        KeyConfig()(lvwKey.SelectedItems(0).Text) = data
        lvwKey.SelectedItems(0).SubItems(1).Text = KeyText(data)
    End Sub
End Class
