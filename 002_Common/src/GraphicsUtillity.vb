''' <summary>
''' Fills the connected region of one colour on a bitmap using a scanline flood fill, and also
''' converts images to gray and measures colour distance. BitmapFill puts a seed span in the shared
''' Ids list and reads that list in order through IdIndex. It widens and paints each span, then
''' calls BitMapScaline on the rows above and below to queue runs that still have the original
''' colour.
''' </summary>
Public Module GraphicsUtillity

    ''' <summary>
    ''' Queue of spans still to fill: the seed and BitMapScaline append to it, IdIndex reads it in
    ''' order, and it is cleared when the fill ends.
    ''' </summary>
    Private Ids As List(Of FillBuffer)
    Private IdIndex As Integer

    Public Structure FillBuffer
        Public lx As Integer
        Public rx As Integer
        Public y As Integer
        Public oy As Integer

        Public Sub New(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            lx = x1
            rx = x2
            y = y1
            oy = y2
        End Sub
    End Structure

    Private Sub BitmapFill(ByRef target As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal paintCol As Color)
        Dim col As Color = target.GetPixel(x, y)
        ' If the seed already has the paint colour, the method returns at once, because painted
        ' pixels would still match and the fill would never end.
        If col = paintCol Then Exit Sub
        Dim lx As Integer
        Dim rx As Integer
        Dim cy As Integer
        Dim oy As Integer
        Dim lx2 As Integer
        Dim rx2 As Integer
        Dim i As Integer
        IdIndex = 0
        Ids.Add(New FillBuffer(x, y, x, y))
        Do
            lx = Ids(IdIndex).lx
            rx = Ids(IdIndex).rx
            cy = Ids(IdIndex).y
            oy = Ids(IdIndex).oy
            lx2 = lx
            rx2 = rx
            ' The cursor moves before the span is checked, so Continue Do below still goes on to
            ' the next entry.
            IdIndex += 1
            ' Different neighbours can queue the same span more than once, so a span that another
            ' span has already painted is skipped.
            If target.GetPixel(lx, cy) <> col Then
                Continue Do
            End If
            While rx < target.Width - 1
                If target.GetPixel(rx + 1, cy) <> col Then Exit While
                rx += 1
            End While
            While lx > 0
                If target.GetPixel(lx - 1, cy) <> col Then Exit While
                lx -= 1
            End While
            For i = lx To rx
                target.SetPixel(i, cy, paintCol)
            Next
            If cy > 0 Then
                ' When the neighbour row is the row this span came from, only the widened ends
                ' need scanning because the middle was already covered; e.g. a span queued as 5..8
                ' and widened to 2..10 scans only 2..5 and 8..10 on that row.
                If cy - 1 = oy Then
                    BitMapScaline(target, lx, lx2, cy - 1, cy, col)
                    BitMapScaline(target, rx2, rx, cy - 1, cy, col)
                Else
                    BitMapScaline(target, lx, rx, cy - 1, cy, col)
                End If
            End If
            If cy + 1 < target.Height Then
                If cy + 1 = oy Then
                    BitMapScaline(target, lx, lx2, cy + 1, cy, col)
                    BitMapScaline(target, rx2, rx, cy + 1, cy, col)
                Else
                    BitMapScaline(target, lx, rx, cy + 1, cy, col)
                End If
            End If
        Loop Until Ids.Count = IdIndex
        Ids.Clear()
    End Sub

    Private Sub BitMapScaline(ByRef target As Bitmap, ByVal lx As Integer, ByVal rx As Integer, ByVal y As Integer, ByVal oy As Integer, ByVal col As Color)
        While lx <= rx
            While lx < rx
                If target.GetPixel(lx, y) = col Then Exit While
                lx += 1
            End While
            If target.GetPixel(lx, y) <> col Then Exit While
            Dim tx As Integer = lx
            While lx <= rx
                If target.GetPixel(lx, y) <> col Then Exit While
                lx += 1
            End While

            ' Queues one matching run and records the current row as its parent; e.g. between 3
            ' and 9 with matches at 4, 5 and 8, this queues 4..5 and then 8..8.
            Ids.Add(New FillBuffer(tx, y, lx - 1, oy))
        End While
    End Sub

    ''' <summary>
    ''' グレはカラーからモノクロ
    ''' </summary>
    ''' <param name="_bmp">変換する　色つき画像</param>
    ''' <returns>変換後のBmp　モノクロ</returns>
    ''' <remarks></remarks>
    Public Function GrayScale(ByVal _bmp As Bitmap) As Bitmap
        Dim bmp2 As New Bitmap(_bmp.Width, _bmp.Height)
        Dim g As Graphics = Graphics.FromImage(bmp2)

        Dim ia As New System.Drawing.Imaging.ImageAttributes()

        Dim cm As New System.Drawing.Imaging.ColorMatrix()
        ' Each output channel becomes a third of R+G+B, and Matrix33 keeps alpha; e.g. (90,150,60)
        ' gives about 100 in every channel.
        cm.Matrix00 = 0.333F
        cm.Matrix01 = 0.333F
        cm.Matrix02 = 0.333F
        cm.Matrix10 = 0.333F
        cm.Matrix11 = 0.333F
        cm.Matrix12 = 0.333F
        cm.Matrix20 = 0.333F
        cm.Matrix21 = 0.333F
        cm.Matrix22 = 0.333F
        cm.Matrix33 = 1.0F
        cm.Matrix44 = 1.0F
        ia.SetColorMatrix(cm)

        g.DrawImage(_bmp, New Rectangle(New Point(), _bmp.Size), _
                    0, 0, _bmp.Width, _bmp.Height, _
                    GraphicsUnit.Pixel, ia)
        g.Dispose()
        ia.Dispose()

        Return bmp2
    End Function
#Region "ColorEqual"
    Public Function ColorEqual(ByVal C1 As Color, ByVal C2 As Color) As Integer
        ' Sums the absolute R, G and B differences and ignores alpha, giving 0 for equal colours
        ' and at most 765; e.g. (10,20,30) and (13,18,30) give 5.
        Return Math.Abs(CInt(C1.R) - CInt(C2.R)) +
                    Math.Abs(CInt(C1.G) - CInt(C2.G)) +
                    Math.Abs(CInt(C1.B) - CInt(C2.B))
    End Function
#End Region
End Module
