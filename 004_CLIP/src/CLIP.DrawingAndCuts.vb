Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Common.CollectionUtility

Partial Friend Class CLIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles mouse input on the capture image for the drawing tools, eraser, flood fill, label
    ''' placement and cut-panel placement, and drives the label resize handles and the per-page sets
    ''' of ten cut panels. A drag starts in Paint_MouseDown, which snapshots the image and sets
    ''' DR_SW. Paint_MouseMove builds a preview outline in PL_DATAS, and Paint_MouseUp draws the
    ''' final shape onto the background image and ends the drag. Most edits set UPDATE_sw = 1 to
    ''' mark the page as changed. CUT_PageSet swaps one page's row of ALL_CUT_DATA into CUT_DATA and
    ''' the picture box controls.
    ''' </summary>
    Private DR_SW As Short              '1:ドラッグ中
    Private DR_P0 As Point              'ドラッグの始点
    ''' <summary>
    ''' -1 means no handle is being dragged. It is set on a handle press and reset on release.
    ''' </summary>
    Private HANDL_IND As Integer = -1   'ドラッグ中のハンドル
    ''' <summary>
    ''' Screen position from MousePosition at press, so move deltas are measured in screen pixels
    ''' whichever handle panel raises the event.
    ''' </summary>
    Private HANDL_P0 As Point
    ''' <summary>
    ''' Label bounds at press. Each move recomputes from this, so deltas never accumulate.
    ''' </summary>
    Private HANDL_R0 As Rectangle

#Region "描画"
    Private Sub _pic_Capture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _pic_Capture.MouseDown
        Paint_MouseDown(e.Button, e.Location)
    End Sub

    Private Sub _pic_Capture_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _pic_Capture.MouseMove
        Paint_MouseMove(e.Location)
    End Sub

    Private Sub _pic_Capture_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _pic_Capture.MouseUp
        Paint_MouseUp(e.Button, e.Location)
    End Sub

    'P は _pic_Capture(画像)の座標
    Public Sub Paint_MouseDown(ByVal Button As MouseButtons, ByVal P As Point)
        Select Case M_MODE
            Case MENU_MODE.Line, MENU_MODE.Circle, MENU_MODE.PathLine, MENU_MODE.Rectangle, MENU_MODE.Eraser, MENU_MODE.CutAdd
                If _pic_Capture.BackgroundImage Is Nothing Then Exit Sub
                ' The whole image is copied before any change so the state before this stroke can
                ' be restored.
                BackUp_UndoBitmap = CopyBitmap(_pic_Capture.BackgroundImage, New Rectangle(Point.Empty, _pic_Capture.BackgroundImage.Size))
                DR_SW = 1
                DR_P0 = P
                ' The point list restarts with the press point. PathLine extends it, and the other
                ' tools rebuild it on each move.
                PL_DATAS.Clear()
                PL_DATAS.Add(P)
                ' The press point is erased too, so a click without movement still erases.
                If M_MODE = MENU_MODE.Eraser Then ERASE_AREA(P)
            Case MENU_MODE.Fills
                If _pic_Capture.BackgroundImage Is Nothing Then Exit Sub
                BackUp_UndoBitmap = CopyBitmap(_pic_Capture.BackgroundImage, New Rectangle(Point.Empty, _pic_Capture.BackgroundImage.Size))
                FILL_AREA(P)
            Case MENU_MODE.LabelDrag                    'ラベルを置く
                If LABEL_EDIT < 0 Or LABEL_EDIT >= LABEL_LIMIT Then Exit Sub
                If LABEL_DATA(LABEL_EDIT).Visible = False Then
                    ' A hidden label gets its image from LABEL_NO the first time it is placed.
                    LABEL_DATA(LABEL_EDIT).SetImage(LABEL_NO)
                    LABEL_DATA(LABEL_EDIT).Visible = True
                End If
                LABEL_DATA(LABEL_EDIT).Location = P
                UPDATE_sw = 1
                Call ToolItem_Select(-1)
                Call LabelSelect(LABEL_EDIT)
            Case MENU_MODE.CutPaste                     '切断データを貼る
                ' CUT_INDEX below 1 means no cut has been chosen to paste.
                If CUT_INDEX < 1 Or CUT_EDIT < 0 Or CUT_EDIT >= CUT_LIMIT Then Exit Sub
                CUT_DATA(CUT_EDIT).SetImage(CUT_INDEX)
                CUT_DATA(CUT_EDIT).Location = P
                CUT_DATA(CUT_EDIT).Visible = True
                CUT_DATA(CUT_EDIT).BringToFront()
                UPDATE_sw = 1
                Call ToolItem_Select(-1)
            Case MENU_MODE.CutMove                      '切断データを置く
                If CUT_EDIT < 0 Or CUT_INDEX = -1 Then Exit Sub
                CUT_DATA(CUT_EDIT).Location = P
                ' Clearing both indices to -1 drops the panel, so later moves no longer drag it.
                CUT_EDIT = -1
                CUT_INDEX = -1
                UPDATE_sw = 1
        End Select
    End Sub

    Public Sub Paint_MouseMove(ByVal P As Point)
        Select Case M_MODE
            ' Label drag and cut move follow the pointer without a held button. They exit before
            ' the DR_SW check.
            Case MENU_MODE.LabelDrag
                If LABEL_EDIT < 0 Or LABEL_EDIT >= LABEL_LIMIT Then Exit Sub
                If LABEL_DATA(LABEL_EDIT).Visible Then
                    Call HANDL_DISP(False)
                    LABEL_DATA(LABEL_EDIT).Location = P
                End If
                Exit Sub
            Case MENU_MODE.CutMove
                If CUT_EDIT >= 0 And CUT_INDEX <> -1 Then CUT_DATA(CUT_EDIT).Location = P
                Exit Sub
        End Select
        If DR_SW = 0 Then Exit Sub
        Select Case M_MODE
            Case MENU_MODE.Line
                ' A line preview holds only two points, the start and the current point.
                PL_DATAS.Clear()
                PL_DATAS.Add(DR_P0)
                PL_DATAS.Add(P)
            Case MENU_MODE.PathLine
                PL_DATAS.Add(P)
            Case MENU_MODE.Circle, MENU_MODE.Rectangle, MENU_MODE.CutAdd
                Dim r As Rectangle = DR_RECT(DR_P0, P)
                PL_DATAS.Clear()
                ' Five points close the outline back to its start. Dragging from (50,40) to
                ' (10,20) gives (10,20),(50,20),(50,40),(10,40),(10,20).
                PL_DATAS.AddRange(New Point() {r.Location, New Point(r.Right, r.Top), New Point(r.Right, r.Bottom), New Point(r.Left, r.Bottom), r.Location})
            Case MENU_MODE.Eraser
                ERASE_AREA(P)
        End Select
        _pic_Capture.Invalidate()
    End Sub

    Public Sub Paint_MouseUp(ByVal Button As MouseButtons, ByVal P As Point)
        If DR_SW = 0 Then Exit Sub
        DR_SW = 0
        Dim r As Rectangle = DR_RECT(DR_P0, P)
        Dim g As Graphics = Graphics.FromImage(_pic_Capture.BackgroundImage)
        Dim pn As New Pen(SYSCOL, LINE_WIDTH)
        Dim br As New SolidBrush(SYSCOL)
        Select Case M_MODE
            Case MENU_MODE.Line
                g.DrawLine(pn, DR_P0, P)
            Case MENU_MODE.PathLine
                ' The release point is appended because the last move event may not reach it.
                PL_DATAS.Add(P)
                g.DrawLines(pn, PL_DATAS.ToArray)
            Case MENU_MODE.Circle
                If OBJECT_FILLS Then g.FillEllipse(br, r) Else g.DrawEllipse(pn, r)
            Case MENU_MODE.Rectangle
                If OBJECT_FILLS Then g.FillRectangle(br, r) Else g.DrawRectangle(pn, r)
            Case MENU_MODE.CutAdd                       '切断データに登録
                ' A drag with zero width or height registers nothing. The copy is taken from the
                ' current image, including earlier drawing.
                If r.Width > 0 And r.Height > 0 Then My.Forms.Cut.CutAdd(CopyBitmap(_pic_Capture.BackgroundImage, r))
        End Select
        g.Dispose()
        pn.Dispose()
        br.Dispose()
        ' Registering a cut leaves the page image untouched, so the change flag is not set.
        If M_MODE <> MENU_MODE.CutAdd Then UPDATE_sw = 1
        PL_DATAS.Clear()
        _pic_Capture.Refresh()
    End Sub

    Private Function DR_RECT(ByVal P0 As Point, ByVal P1 As Point) As Rectangle
        ' The rectangle is normalized for any drag direction. For example, (30,5) and (10,25) give
        ' left 10, top 5 and size 20x20.
        Return Rectangle.FromLTRB(Math.Min(P0.X, P1.X), Math.Min(P0.Y, P1.Y), Math.Max(P0.X, P1.X), Math.Max(P0.Y, P1.Y))
    End Function

    '範囲消去: KESI_SIZE 四方を保存済みの画像に戻す
    Private Sub ERASE_AREA(ByVal P As Point)
        If BackUp_BackGround Is Nothing Then Exit Sub
        ' The square is centered on P using integer division. KESI_SIZE 38 at (100,100) gives
        ' 81,81 with size 38x38. The same rectangle is used for source and destination, so pixels
        ' return to their place.
        Dim r As New Rectangle(P.X - KESI_SIZE \ 2, P.Y - KESI_SIZE \ 2, KESI_SIZE, KESI_SIZE)
        Dim g As Graphics = Graphics.FromImage(_pic_Capture.BackgroundImage)
        g.DrawImage(BackUp_BackGround, r, r, GraphicsUnit.Pixel)
        g.Dispose()
        UPDATE_sw = 1
    End Sub

    '塗り潰し: P と同じ色で続く範囲を SYSCOL にする
    Private Sub FILL_AREA(ByVal P As Point)
        Dim bmp As Bitmap = DirectCast(_pic_Capture.BackgroundImage, Bitmap)
        Dim W As Integer = bmp.Width
        ' A point outside the image does nothing.
        If P.X < 0 Or P.Y < 0 Or P.X >= W Or P.Y >= bmp.Height Then Exit Sub
        ' The image is locked as 32-bit ARGB, so each pixel is one Integer that compares directly
        ' with ToArgb. Rows are stored consecutively.
        Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, W, bmp.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Dim px(W * bmp.Height - 1) As Integer
        Marshal.Copy(bd.Scan0, px, 0, px.Length)
        ' A pixel index is Y*W+X. With W 100, point (3,2) is index 203.
        Dim OLD_COL As Integer = px(P.Y * W + P.X)
        Dim NEW_COL As Integer = SYSCOL.ToArgb()
        Dim st As New Stack(Of Integer)
        ' When the old and new colors are equal, nothing is pushed. Filled pixels would still
        ' match, so the loop would never end.
        If OLD_COL <> NEW_COL Then st.Push(P.Y * W + P.X)
        Do While st.Count > 0
            Dim i As Integer = st.Pop()
            ' A pixel can be pushed several times. Copies already recolored are skipped here.
            If px(i) <> OLD_COL Then Continue Do
            px(i) = NEW_COL
            ' The Mod W checks stop the four-way spread from wrapping across row ends.
            If i Mod W > 0 Then st.Push(i - 1)
            If i Mod W < W - 1 Then st.Push(i + 1)
            If i >= W Then st.Push(i - W)
            If i < px.Length - W Then st.Push(i + W)
        Loop
        Marshal.Copy(px, 0, bd.Scan0, px.Length)
        bmp.UnlockBits(bd)
        UPDATE_sw = 1
        _pic_Capture.Refresh()
    End Sub
#End Region

#Region "ラベルの大きさ変更ハンドル"
    Private Sub _pnl_LS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles _pnl_LS_lt.MouseDown, _pnl_LS_ct.MouseDown, _pnl_LS_rt.MouseDown, _pnl_LS_lc.MouseDown, _
                _pnl_LS_rc.MouseDown, _pnl_LS_lb.MouseDown, _pnl_LS_cb.MouseDown, _pnl_LS_rb.MouseDown
        ' Only a left-button press with a label being edited starts a resize.
        If e.Button <> MouseButtons.Left Or LABEL_EDIT < 0 Then Exit Sub
        ' The handle index is the sender's position in HANDL and selects which edges move below.
        HANDL_IND = GetSelectedIndex(CType(sender, Control), HANDL)
        HANDL_P0 = MousePosition
        HANDL_R0 = LABEL_DATA(LABEL_EDIT).Bounds
    End Sub

    Private Sub _pnl_LS_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles _pnl_LS_lt.MouseMove, _pnl_LS_ct.MouseMove, _pnl_LS_rt.MouseMove, _pnl_LS_lc.MouseMove, _
                _pnl_LS_rc.MouseMove, _pnl_LS_lb.MouseMove, _pnl_LS_cb.MouseMove, _pnl_LS_rb.MouseMove
        If HANDL_IND < 0 Then Exit Sub
        Dim dx As Integer = MousePosition.X - HANDL_P0.X
        Dim dy As Integer = MousePosition.Y - HANDL_P0.Y
        Dim r As Rectangle = HANDL_R0
        ' HANDL: 0 lt, 1 ct, 2 rt, 3 lc, 4 rc, 5 lb, 6 cb, 7 rb
        Select Case HANDL_IND
            ' Left-side handles move the left edge and keep the right one fixed. X 100 with W 50
            ' and dx 10 gives X 110 with W 40.
            Case 0, 3, 5
                r.X += dx
                r.Width -= dx
            Case 2, 4, 7
                r.Width += dx
        End Select
        Select Case HANDL_IND
            Case 0, 1, 2
                r.Y += dy
                r.Height -= dy
            Case 5, 6, 7
                r.Height += dy
        End Select
        ' A size that would collapse or invert is ignored, so the label keeps its last valid
        ' bounds.
        If r.Width > 0 And r.Height > 0 Then LABEL_DATA(LABEL_EDIT).Bounds = r
    End Sub

    Private Sub _pnl_LS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles _pnl_LS_lt.MouseUp, _pnl_LS_ct.MouseUp, _pnl_LS_rt.MouseUp, _pnl_LS_lc.MouseUp, _
                _pnl_LS_rc.MouseUp, _pnl_LS_lb.MouseUp, _pnl_LS_cb.MouseUp, _pnl_LS_rb.MouseUp
        If HANDL_IND < 0 Then Exit Sub
        HANDL_IND = -1
        UPDATE_sw = 1
        ' The handles are repositioned around the label's new bounds.
        Call HANDL_DISP_LOCATE()
    End Sub
#End Region

#Region "切断データ"
    Private Sub CUT_Initialize()
        ReDim CUT_DATA(9)
        Call CUT_PageSet(0)
    End Sub

    'ページ Index の切断データを _pic_Capture に並べる
    Public Sub CUT_PageSet(ByVal Index As Integer)
        For ii As Integer = 0 To 9
            ' The previous page's panels are removed first. The instances stay in ALL_CUT_DATA, so
            ' their positions and images survive page switches.
            If CUT_DATA(ii) IsNot Nothing Then _pic_Capture.Controls.Remove(CUT_DATA(ii))
            If ALL_CUT_DATA(Index, ii) Is Nothing Then
                ' Panels are created the first time a page is shown, each told its slot number.
                ALL_CUT_DATA(Index, ii) = New CutPanel()
                ALL_CUT_DATA(Index, ii).SetIndex(ii)
            End If
            CUT_DATA(ii) = ALL_CUT_DATA(Index, ii)
            _pic_Capture.Controls.Add(CUT_DATA(ii))
        Next
    End Sub

    ''' <summary>
    ''' Counts visible panels up to the first hidden one, giving the first free slot, or 10 when all
    ''' are shown. Every slot of CUT_DATA must be filled, which CUT_PageSet guarantees.
    ''' </summary>
    Private Function CUT_NOW() As Integer
        CUT_NOW = 0
        For Each c As CutPanel In CUT_DATA
            If c.Visible = False Then
                Exit For
            End If
            CUT_NOW = CUT_NOW + 1
        Next
    End Function

    ''' <summary>
    ''' Counts every visible panel, including ones after a hidden gap.
    ''' </summary>
    Private Function CUT_COUNT() As Integer
        CUT_COUNT = 0
        For Each c As CutPanel In CUT_DATA
            If c.Visible = True Then
                CUT_COUNT = CUT_COUNT + 1
            End If
        Next
    End Function

    'ページ Index の画像に切断データを描いたもの(印刷と圧縮用)
    Public Function CUT_DrawImage(ByVal Index As Integer) As Bitmap
        ' Reads ALL_CUT_DATA directly, so it works for pages other than the one shown.
        Dim bmp As Bitmap = PAGE_BMP(Index)
        Dim g As Graphics = Graphics.FromImage(bmp)
        For ii As Integer = 0 To 9
            Dim c As CutPanel = ALL_CUT_DATA(Index, ii)
            If c IsNot Nothing AndAlso c.Visible AndAlso c.PictureBox1.Image IsNot Nothing Then
                ' The panel location plus the inner picture box offset gives the image position on
                ' the page. The image is drawn at its own size.
                g.DrawImage(c.PictureBox1.Image, New Rectangle(Point.Add(c.Location, New Size(c.PictureBox1.Location)), c.PictureBox1.Image.Size))
            End If
        Next
        g.Dispose()
        Return bmp
    End Function
#End Region

End Class
