' Keeps a list of cut images whose records live in CUT_VR and in CUTV.txt as comma lines of flg,
' PASS, width and height, read on Load and written back when the form closes. Record 0 is a header
' whose flg holds the cut count, and records from 1 up describe saved bitmaps. Three SampleCut
' panels show a window of three records chosen by scrollbar V1. Label2 holds the selected record
' number or "-", and Set_CutIndex copies that choice into GlobalData.
Imports Common
Imports Common.CONSTANTS_MODULE
Imports Common.Structures_MODULE
Imports Common.VB6

Public Class Cut
    ''' <summary>
    ''' Three panels, slots 0 to 2, reused for whichever records the scroll window shows.
    ''' </summary>
    Private Cuts(2) As SampleCut
    Private CUT_VR() As CUTV
    Private Sub Cut_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim path As String = PathUtility.CUT_DIR & "CUTV.txt"

        Dim c1 As List(Of String) = New List(Of String)
        For ii As Integer = 0 To CUT_VR.Count - 1
            ' Every record is written, header included, so records marked deleted (flg 1) stay in
            ' the file.
            c1.Add(String.Join(",", New String() {CUT_VR(ii).flg, CUT_VR(ii).PASS, CUT_VR(ii).width, CUT_VR(ii).height}))
        Next ii
        FileUtility.ReportWriter(path, c1.ToArray)
    End Sub
    Private Sub Cut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim path As String = PathUtility.CUT_DIR & "CUTV.txt"

        ' A missing or empty file is seeded with a header of zero cuts, so record 0 exists for the
        ' reads of CUT_VR(0) below.
        If (FileUtility.GetFileExists(path) = False) Or (FileUtility.GetFileSize(path, -1) = 0) Then
            Dim c1 As List(Of String) = New List(Of String)
            c1.Add(String.Join(",", New String() {0, "", 0, 0}))
            FileUtility.ReportWriter(path, c1.ToArray)
        End If

        Dim ret() = FileUtility.ReportALReader(path)
        ReDim CUT_VR(ret.Count - 1)
        For ii As Integer = 0 To ret.Count - 1
            Dim iret() = ret(ii).Split(",")
            CUT_VR(ii).flg = iret(0)
            CUT_VR(ii).PASS = iret(1)
            CUT_VR(ii).width = iret(2)
            CUT_VR(ii).height = iret(3)
        Next ii

        For ii As Integer = 0 To Cuts.Count - 1
            Cuts(ii) = New SampleCut
            TableLayoutPanel1.Controls.Add(Cuts(ii))
            TableLayoutPanel1.SetRow(Cuts(ii), ii)
            Cuts(ii).Dock = System.Windows.Forms.DockStyle.Fill
        Next ii

        ' For example, a count of 4 gives Int(3/3)=1 and a visible bar with Maximum 3, while a
        ' count of 3 gives 0 and hides the bar.
        Dim n As Integer = Int((CUT_VR(0).flg - 1) / 3)
        If n > 0 Then
            V1.Maximum = CUT_VR(0).flg - 1
            V1.Value = 0
            V1.Visible = True
        Else
            V1.Visible = False
        End If

        CUT_W_DISP(0)
    End Sub

    Public Sub SelectPanel(ByVal Index As Integer)
        '選択状態にする

        Dim i As Integer = Index - 1 - V1.Value
        ' Maps a record number to a panel slot, so with V1 at 2, record 5 lands in slot 2; numbers
        ' outside the window exit and leave the selection unchanged.
        If Not CaseUtility.Range(i, 0, 2) Then Exit Sub
        Dim MesIndex As String = "-"
        For ii As Integer = 0 To 2
            Cuts(ii).SetSelect(IIf(ii = i, True, False))
            If Cuts(ii).Selected = True Then
                MesIndex = Cuts(ii).ListIndex
            End If
        Next ii

        Set_CutIndex(MesIndex)
        Label2.Text = MesIndex
    End Sub
    Private Sub CUT_W_DISP(ByVal Index As Integer)
        Dim j As Integer
        For ii As Integer = 0 To 2
            ' Slot ii shows record 1+ii+Index, and slots past the header count get SetShow(1).
            j = 1 + ii + Index
            If j > CUT_VR(0).flg Then
                Cuts(ii).SetShow(1)
            Else
                Dim jj As Boolean = Cuts(ii).Settings(j, CUT_VR(j))
            End If
        Next ii
        ' Reapplies the current selection after the window moves.
        If Label2.Text <> "-" Then SelectPanel(Label2.Text)
    End Sub
    Public Sub CutAdd(ByVal bmp As Bitmap)

        For ii As Integer = 0 To 2
            Cuts(ii).SetShow(1)
        Next ii

        Dim CutVNumber As Integer
        ' With no selection a record is appended: CutVNumber is the old array length, the array
        ' grows by one and the header count rises. Otherwise the selected record and its A<n>.bmp
        ' file are overwritten.
        If Label2.Text = "-" Then
            CutVNumber = CUT_VR.Count
            ReDim Preserve CUT_VR(CUT_VR.Count)
            CUT_VR(0).flg += 1
        Else
            CutVNumber = Label2.Text
        End If

        Dim path As String
        path = PathUtility.CUT_DIR & "A" & CutVNumber & ".bmp"
        bmp.Save(path)
        CUT_VR(CutVNumber).flg = 0
        CUT_VR(CutVNumber).PASS = path
        CUT_VR(CutVNumber).width = bmp.Width
        CUT_VR(CutVNumber).height = bmp.Height
        ' Above three cuts the bar scrolls so the new or replaced record sits in the top slot; for
        ' example, record 5 sets Value 4, and slot 0 then shows 1+0+4.
        If CUT_VR(0).flg > 3 Then
            V1.Maximum = CUT_VR(0).flg - 1
            V1.Value = CutVNumber - 1
            V1.Visible = True
            CUT_W_DISP(V1.Value)
        Else
            V1.Visible = False
            CUT_W_DISP(0)
        End If


    End Sub

    Public Sub Set_CutIndex(ByVal Index As String)
        ' "-" publishes index -1 and a zero size.
        If Index = "-" Then
            GlobalData.CUT_INDEX = -1
            GlobalData.CUT_WIDTH = 0
            GlobalData.CUT_HEIGHT = 0
        Else
            GlobalData.CUT_INDEX = Index
            GlobalData.CUT_WIDTH = CUT_VR(Index).width
            GlobalData.CUT_HEIGHT = CUT_VR(Index).height
        End If
    End Sub
    Public Sub CutListRefresh()
    End Sub

    Public Sub CutSelect()
    End Sub

    Private Sub V1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles V1.ValueChanged
        CUT_W_DISP(V1.Value)
    End Sub


    Private Sub _btn_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_Del.Click
        If Label2.Text = "-" Then Exit Sub
        Dim i As Integer = Label2.Text
        ' Deletion only sets flg to 1, so the record, its number and the header count all stay.
        CUT_VR(i).flg = 1
        CUT_W_DISP(V1.Value)
    End Sub

    Private Sub _btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_Close.Click
        Me.Close()
    End Sub

End Class
