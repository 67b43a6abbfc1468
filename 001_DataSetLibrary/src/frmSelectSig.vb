''' <summary>
''' Dialog for picking one string from a combo box. Initialize lists the ConList items first, adds a
''' dashed separator only when that list gave items, then appends AllList and selects the first
''' entry. Choosing the separator moves the selection back to the item equal to the previous Result;
''' any other choice becomes the new Result. OK and Cancel set DialogResult and close, leaving
''' Result for the caller to read.
''' </summary>
Public Class frmSelectSig


    Public Result As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectSig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "信号選択"
    End Sub

    Public Sub Initialize(ByVal ConList As List(Of String), ByVal AllList As List(Of String))
        ComboBox1.Items.Clear()

        For Each data As String In ConList
            ComboBox1.Items.Add(data)
        Next

        If ComboBox1.Items.Count > 0 Then
            ComboBox1.Items.Add("----------")
        End If

        For Each data As String In AllList
            ComboBox1.Items.Add(data)
        Next
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The separator cannot be kept: selection reverts to the item that equals the
        ' previous Result.
        If ComboBox1.SelectedItem = "----------" Then
            ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(Result)
            Exit Sub
        End If
        Result = ComboBox1.SelectedItem
    End Sub
End Class
