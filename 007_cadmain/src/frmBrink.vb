''' <summary>
''' 点滅表示: the chosen layer blinks (MIRACLE_1's Timer7 draws Blink_SOU_NO while Blink_Lay is
''' set) until another is chosen or the window closes. Blink_SW tells which menu opened it: 2 the
''' layer blink, 1 the D-code/ST-code search, where the records of the chosen code blink.
''' </summary>
Public Class frmBrink
    Inherits System.Windows.Forms.Form

    Private WithEvents List1 As New System.Windows.Forms.ListBox
    ' D-code/ST-code search: the number of records found, and their blink.
    Private ReadOnly Count As New System.Windows.Forms.Label
    Private WithEvents Timer1 As New System.Windows.Forms.Timer With {.Interval = 500}
    Private Found() As RecTbl = {}
    Private Phase As Short

    Public Sub New()
        Text = "点滅表示"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        ClientSize = New System.Drawing.Size(200, 240)
        List1.Dock = System.Windows.Forms.DockStyle.Fill
        Count.Dock = System.Windows.Forms.DockStyle.Bottom
        Controls.Add(List1)
        Controls.Add(Count)
    End Sub

    ' Filled each time the window is shown, as the menus show it again in the other mode.
    Private Sub frmBrink_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Show
        List1.Items.Clear()
        Count.Text = ""
        Count.Visible = (Blink_SW = 1)
        If Blink_SW = 1 Then
            ' One row for each D code and each ST code of the board.
            Text = "Dコード＆STコード検索"
            For i As Integer = 1 To DC_TBL(0).cd
                List1.Items.Add("D" & DC_TBL(i).cd)
            Next
            ' Up to the records the table holds: that of a board made by Gerber input counts one
            ' and holds none.
            For i As Integer = 1 To Math.Min(ST_TABL(0).SCD, DataSetLibrary.DataSet.ActiveBaseFile.Stack.Count - 1)
                List1.Items.Add("ST" & ST_TABL(i).SCD)
            Next
            Exit Sub
        End If
        Text = "点滅表示"
        ' One row for each layer in use, by its number and name.
        For i As Integer = 1 To 255
            If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg = 1 Then List1.Items.Add(i & " " & ACT_SOU_NAME(i))
        Next
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles List1.SelectedIndexChanged
        If List1.SelectedItem Is Nothing Then Exit Sub
        If Blink_SW = 1 Then
            Search(CStr(List1.SelectedItem))
            Exit Sub
        End If
        Blink_SOU_NO = CInt(Split(CStr(List1.SelectedItem), " ")(0))
        Blink_Lay = True
        My.Forms.MIRACLE_1.Timer7.Enabled = True
    End Sub

    ''' <summary>
    ''' The records of the layers in use that carry the code: an ST code is the DCD of a land
    ''' (type 13), a D code that of any other figure.
    ''' </summary>
    Private Sub Search(ByVal Code As String)
        Dim St As Boolean = Code.StartsWith("ST")
        Dim cd As Integer = CInt(Mid(Code, If(St, 3, 2)))
        Dim Recs As New List(Of RecTbl)
        For L As Integer = 1 To 255
            With TF_IX(L)
                If .flg = 1 Then
                    For j As Integer = CInt(.SP) To CInt(.EP) - 1
                        With TF_DT(j)
                            If .flg = 1 And .IID <> 9 And .DCD = cd And (.typ = 13) = St Then Recs.Add(New RecTbl With {.fid = 0, .bsr = j, .ber = j + 1})
                        End With
                    Next
                End If
            End With
        Next
        StopBlink()
        Found = Recs.ToArray()
        Count.Text = CStr(Found.Length)
        Timer1.Enabled = Found.Length > 0
    End Sub

    ' Phase 2 draws the records marked, phase 0 takes the mark off, as Timer7 does for a layer.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Phase = Phase Xor 2S
        DispData(Found.Length, Found, Phase, 0, 0, True, True, False, 0, -1, -1)
        My.Forms.work_dw.RefreshPicture(0, True)
    End Sub

    Private Sub StopBlink()
        Timer1.Enabled = False
        If Phase = 2 Then Timer1_Tick(Timer1, EventArgs.Empty)
    End Sub

    Private Sub frmBrink_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Hide
        StopBlink()
        ' Timer7 draws the layer once more without blinking and stops.
        Blink_Lay = False
    End Sub
End Class
