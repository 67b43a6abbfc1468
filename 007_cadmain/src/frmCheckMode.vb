''' <summary>
''' チェックモード: adds a size check to the layer list, or redoes the one that ShowData loads.
''' The hole/width check goes through MIRACLE_1.HW_Check, the check of one layer through
''' LW_Check; SigType picks the signals as CheckSGN reads it.
''' </summary>
Public Class frmCheckMode
    Inherits System.Windows.Forms.Form

    Private ListIndex As Integer = -1
    Private ReadOnly ListName As New System.Windows.Forms.TextBox
    Private ReadOnly Kind As New System.Windows.Forms.ComboBox
    Private ReadOnly MinSize As New System.Windows.Forms.TextBox
    Private ReadOnly MaxSize As New System.Windows.Forms.TextBox
    Private ReadOnly SigType As New System.Windows.Forms.ComboBox
    Private ReadOnly Lay As New System.Windows.Forms.TextBox
    Private WithEvents OK As New System.Windows.Forms.Button

    Public Sub New()
        Text = "チェックモード"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        ClientSize = New System.Drawing.Size(260, 220)
        Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Kind.Items.AddRange(New Object() {"穴径・線幅", "層"})
        SigType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        SigType.Items.AddRange(New Object() {"全て", "信号以外", "電源以外", "信号", "電源"})
        Kind.SelectedIndex = 0
        SigType.SelectedIndex = 0
        MinSize.Text = "0"
        MaxSize.Text = "0"
        Lay.Text = "1"
        OK.Text = "OK"
        Dim Labels() As String = {"名称", "種類", "最小", "最大", "信号", "層"}
        Dim Boxes() As System.Windows.Forms.Control = {ListName, Kind, MinSize, MaxSize, SigType, Lay}
        For i As Integer = 0 To Boxes.Length - 1
            Dim L As New System.Windows.Forms.Label
            L.Text = Labels(i)
            L.SetBounds(10, 13 + 28 * i, 60, 20)
            Boxes(i).SetBounds(80, 10 + 28 * i, 170, 20)
            Controls.Add(L)
            Controls.Add(Boxes(i))
        Next
        OK.SetBounds(170, 185, 80, 25)
        Controls.Add(OK)
    End Sub

    ''' <summary>
    ''' Loads entry Index of the layer list; OK then rebuilds that entry. Check 1 is the
    ''' hole/width check, any other the layer check.
    ''' </summary>
    Public Sub ShowData(ByVal Index As Integer, ByVal Name As String, ByVal Check As Integer, ByVal Min As Double, ByVal Max As Double, ByVal Sig As Integer, ByVal LayNo As Integer)
        ListIndex = Index
        ListName.Text = Name
        Kind.SelectedIndex = If(Check = 1, 0, 1)
        MinSize.Text = CStr(Min)
        MaxSize.Text = CStr(Max)
        If Sig >= 0 And Sig < SigType.Items.Count Then SigType.SelectedIndex = Sig
        Lay.Text = CStr(LayNo)
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        If ListName.Text = "" Then Exit Sub
        If Kind.SelectedIndex = 0 Then
            My.Forms.MIRACLE_1.HW_Check(ListName.Text, ListIndex, Val(MinSize.Text), Val(MaxSize.Text), SigType.SelectedIndex)
        Else
            My.Forms.MIRACLE_1.LW_Check(ListName.Text, ListIndex, Val(MinSize.Text), Val(MaxSize.Text), SigType.SelectedIndex, {CStr(CInt(Val(Lay.Text)))})
        End If
        REDRAW_WIN()
        Close()
    End Sub
End Class
