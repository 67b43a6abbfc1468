' Shows one cut image loaded from a numbered bitmap file and hides itself on load until it is
' shown elsewhere. Mouse presses act according to the shared M_MODE. In cut-move mode the first
' press records this panel's list and image index. Delete mode asks for confirmation, then clears
' the panel. Other presses and all mouse moves are forwarded to the CLIP form in its coordinates.
Imports System.IO
Imports Common

Public Class CutPanel
    Private ImageIndex As Integer = 0
    Private ListIndex As Integer = 0

    Public Sub SetIndex(ByVal index As Integer)
        ListIndex = index
    End Sub

    Private Sub ImagePanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Visible = False
    End Sub

    Public Sub SetImage(ByVal Index As Integer)
        ImageIndex = Index
        ImageClear()
        ' The panel is shrunk first so that AutoSize can fit it to the new image.
        Size = New Size(1, 1)

        Dim fs As FileStream = Nothing
        Dim bmp As Bitmap = Nothing
        ' For example, index 3 opens "A3.bmp" in CUT_DIR.
        fs = File.Open(PathUtility.CUT_DIR & "A" & Index & ".bmp", FileMode.Open)
        bmp = Drawing.Image.FromStream(fs)
        fs.Close()
        fs.Dispose()
        PictureBox1.Image = CopyBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        bmp.Dispose()
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        AutoSize = True
    End Sub

    Private Sub ImageClear()
        If Not PictureBox1.Image Is Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub


    Public Sub PanelDelete()
        ' Nothing changes unless the user answers Yes.
        If MessageBox.Show(UpgradeUtility.ResourcesGetString(6106), UpgradeUtility.ResourcesGetString(3723), MessageBoxButtons.YesNo) <> DialogResult.Yes Then
            Exit Sub
        End If
        ImageClear()
        Visible = False
        M_MODE = MENU_MODE.None
        CUT_EDIT = -1
        My.Forms.CLIP.ToolItem_Select(-1)
    End Sub

    Private Sub CutPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, PictureBox1.MouseDown
        Select Case M_MODE
            Case MENU_MODE.CutMove
                ' A CUT_INDEX of -1 means no cut is selected for moving yet.
                If CUT_INDEX = -1 Then
                    CUT_EDIT = ListIndex
                    CUT_INDEX = ImageIndex
                Else
                    ' Adds the panel location to the click point, so a click at (5,5) on a panel
                    ' at (100,50) becomes (105,55).
                    My.Forms.CLIP.Paint_MouseDown(e.Button, Point.Add(Location, e.Location))
                End If

            Case MENU_MODE.CutDelete
                CUT_EDIT = ListIndex
                PanelDelete()
            Case Else
                My.Forms.CLIP.Paint_MouseDown(e.Button, Point.Add(Location, e.Location))
        End Select
    End Sub

    Private Sub CutPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, PictureBox1.MouseMove
        My.Forms.CLIP.Paint_MouseMove(Point.Add(e.Location, Location))
    End Sub
End Class
