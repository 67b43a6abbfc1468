' Keeps an off-screen bitmap in step with a WinForms control so that drawing done through the
' Vb6Graphics base can be repainted onto the control. CreateGraphics must run first: it takes the
' control's Graphics, sizes a bitmap to the client area and opens a second Graphics on that
' bitmap, and both Graphics are Nothing until then. Drawing overrides call the base and then
' postDraw, which copies the bitmap onto the control whenever Update is True.
' PanelGraphicsHasCursor clears its cursor flag each time the control image is repainted. Scalar
' wraps a scaling Matrix and reorders transformed extents.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class PanelGraphics
    Inherits Vb6Graphics
    Implements IDisposable

    Private _nestUpdate As NestBoolean
    ''' <summary>
    ''' Holds the off-screen image together with the point where it is placed on the control.
    ''' </summary>
    Private _drawBitmap As GBitMap
    ''' <summary>
    ''' Graphics opened on _drawBitmap.Image; it is replaced only through the DrawGraphics setter,
    ''' which disposes the previous one.
    ''' </summary>
    Private _drawGraphics As Graphics

    Private Pnl As Panel
    Private _parent As Control

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        _nestUpdate = New NestBoolean
        _drawBitmap = New GBitMap()
        _parent = Nothing

        _drawGraphics = Nothing
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Releases both Graphics objects and the bitmap image only on the first call.
        If Not Me.disposedValue Then
            If Not DrawGraphics Is Nothing Then
                DrawGraphics.Dispose()
            End If
            If ControlGraphics IsNot Nothing Then
                ControlGraphics.Dispose()
            End If
            If DrawBitmap IsNot Nothing AndAlso DrawBitmap.Image IsNot Nothing Then
                DrawBitmap.Image.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    '≪プロパティ属性≫Get/Set
    Public Property Update() As Boolean
        Get
            Return _nestUpdate.Flag
        End Get

        Set(ByVal Value As Boolean)
            '変更がある場合
            Dim OldValue As Boolean = _nestUpdate.Flag()

            _nestUpdate.Flag = Value

            If OldValue <> _nestUpdate.Flag Then
                If _nestUpdate.Flag = True Then
                End If
            End If

        End Set
    End Property

    Public Property DrawBitmap() As GBitMap
        Get
            Return _drawBitmap
        End Get
        Set(ByVal value As GBitMap)
            _drawBitmap = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new Graphics disposes the old one, so callers must not keep a reference to the
    ''' previous value.
    ''' </summary>
    Protected Overrides Property DrawGraphics() As Graphics

        Get
            Return _drawGraphics
        End Get
        Set(ByVal value As Graphics)
            If _drawGraphics IsNot Nothing Then
                _drawGraphics.Dispose()
            End If
            _drawGraphics = value
        End Set
    End Property

    ''' <summary>
    ''' Alias for the base class's MyGraphics, which draws directly on the control.
    ''' </summary>
    Private Property ControlGraphics() As Graphics
        Get
            Return MyGraphics
        End Get
        Set(ByVal value As Graphics)
            MyGraphics = value
        End Set
    End Property

    Public Property Parent() As Control
        Get
            Return _parent
        End Get
        Set(ByVal value As Control)
            _parent = value
        End Set
    End Property

    ''' <summary>
    ''' After GDI drawing through the handle, the handle is released first so the bitmap can then be
    ''' copied to the control.
    ''' </summary>
    Public Overrides Sub ReleaseHdc(ByVal hdc As System.IntPtr)
        DrawGraphics.ReleaseHdc(hdc)
        If Update = True Then
            ControlImage(DrawBitmap.Image(), DrawBitmap.Origin)
        End If
    End Sub
    Public Sub CreateGraphics(ByRef myForm As Control)
        Parent = myForm

        ' A Graphics from an earlier call is disposed, and ToPixelMatrix is reset along with it.
        If ControlGraphics IsNot Nothing Then
            ControlGraphics.Dispose()
            ToPixelMatrix.Reset()
        End If
        ' If the control is already disposed the call returns here, before the bitmap is sized.
        Try
            ControlGraphics = myForm.CreateGraphics()
            ' Clips to the control's full Width and Height, while the bitmap below uses the client
            ' rectangle.
            ControlGraphics.SetClip(New System.Drawing.Rectangle(0, 0, myForm.Width, myForm.Height))

            ControlGraphics.CompositingQuality = CompositingQuality.Invalid
            ControlGraphics.SmoothingMode = SmoothingMode.None

            ControlGraphics.InterpolationMode = InterpolationMode.Low
            ControlGraphics.PixelOffsetMode = PixelOffsetMode.None
        Catch ex As ObjectDisposedException
            Return
        End Try

        ' On a black background, SourceCopy overwrites pixels instead of blending them.
        If myForm.BackColor = Color.Black Then
            ControlGraphics.CompositingMode = CompositingMode.SourceCopy
        Else
            ControlGraphics.CompositingMode = CompositingMode.SourceOver
        End If

        Width = myForm.ClientRectangle.Width
        Height = myForm.ClientRectangle.Height
        FontName = myForm.Font.Name
        FontSize = myForm.Font.Size

        ' A client area of zero width or height makes the Bitmap constructor throw.
        DrawBitmap.Image = New Bitmap(CInt(Width), CInt(Height))
        DrawBitmap.Origin = New Point(0, 0)

        DrawGraphics = Graphics.FromImage(DrawBitmap.Image)

    End Sub
    ''' <summary>
    ''' Clears the control and the bitmap together so that a later repaint does not bring back old
    ''' content.
    ''' </summary>
    Public Overridable Overloads Sub Cls(ByRef color As System.Drawing.Color)

        ControlGraphics.Clear(color)
        DrawGraphics.Clear(color)
    End Sub
    ''' <summary>
    ''' Does nothing until CreateGraphics has set Parent.
    ''' </summary>
    Public Overloads Sub Cls()

        If Parent Is Nothing Then
            Return
        End If

        Cls(Parent.BackColor)

    End Sub
    Public Overrides Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
    End Sub

    Public Overrides Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        If DrawMode <> Vb6Enum_MODULE.Vb6DrawMode.VbXorPen Then
            MyBase.Line(x1, y1, x2, y2)
            postDraw()
        Else
            ' In XOR mode nothing is drawn; the end point is converted to pixels and CInt rounds
            ' half to even, so 10.5 and 3.5 become 10 and 4 for CurrentX and CurrentY.
            Dim myPoints(1) As PointF
            myPoints(0) = New PointF(x1, y1)
            myPoints(1) = New PointF(x2, y2)
            ToPixelsPoints(myPoints)
            Dim myPointsi(1) As Point
            myPointsi(0) = New Point(CInt(myPoints(0).X), CInt(myPoints(0).Y))
            myPointsi(1) = New Point(CInt(myPoints(1).X), CInt(myPoints(1).Y))

            Me.CurrentX = myPointsi(1).X
            Me.CurrentY = myPointsi(1).Y
        End If
    End Sub
    Protected Overrides Sub ArcByRectangle(ByRef myRectangle As System.Drawing.Rectangle, Optional ByRef t1 As Single = 0, Optional ByRef t2 As Single = 0)
        If DrawMode <> Vb6Enum_MODULE.Vb6DrawMode.VbXorPen Then
            MyBase.ArcByRectangle(myRectangle, t1, t2)
            postDraw()
        Else
            ' In XOR mode only the current position moves, to the rectangle centre; X=10 and
            ' Width=21 give 20.5.
            Me.CurrentX = (myRectangle.X + myRectangle.Width / 2)
            Me.CurrentY = (myRectangle.Y + myRectangle.Height / 2)
        End If
    End Sub


    '位置の rectangle は基準座標
    Private Sub InitByDspArc(ByRef wkDspAll As DspArc)
        ' The brush must be a SolidBrush or DirectCast throws; FillStyle changes only when the arc
        ' is filled, otherwise the previous style stays.
        Pen = wkDspAll.getPen()
        Brush = DirectCast(wkDspAll.getBrush(), SolidBrush)
        If wkDspAll.isFill = True Then
            FillStyle = Vb6Enum_MODULE.Vb6FillStyle.VbFSSolid
        End If
    End Sub

    Public Overloads Sub Rectangle(ByRef wkDspAll As DspArc, ByVal lx As Double, ByVal ly As Double, ByVal hx As Double, ByVal hy As Double)
        InitByDspArc(wkDspAll)

        ' Both corners pass through the DspArc coordinate conversion before the base Rectangle is
        ' called.
        Rectangle(wkDspAll.getX(Me, CSng(lx)), wkDspAll.getY(Me, CSng(ly)), wkDspAll.getX(Me, CSng(hx)), wkDspAll.getY(Me, CSng(hy)))

    End Sub
    Public Overloads Sub Circle(ByRef wkDspAll As DspArc, ByVal x0 As Double, ByVal y0 As Double, ByVal r As Single)
        InitByDspArc(wkDspAll)
        ' The radius is converted with getX, so it follows the horizontal scale.
        Circle(CDbl(wkDspAll.getX(Me, CSng(x0))), CDbl(wkDspAll.getY(Me, CSng(y0))), CDbl(wkDspAll.getX(Me, r)))
    End Sub
    Public Overrides Sub Print(ByRef str As String, ByRef font As Font, ByVal x0 As Single, ByVal y0 As Single)
        MyBase.Print(str, font, x0, y0)
        postDraw()
    End Sub
    Public Overrides Sub Print(ByRef str As String, ByRef font As Font, ByRef x0 As Single, ByRef y0 As Single, ByRef x1 As Single, ByRef y1 As Single)
        MyBase.Print(str, font, x0, y0, x1, y1)
        postDraw()
    End Sub
    Public Overloads Sub Print(ByRef wkDspAll As DspArc, ByVal x0 As Double, ByVal y0 As Double, ByVal textHeight As Double, ByRef str As String)
        InitByDspArc(wkDspAll)
        ' A font of the requested height is built for each call and disposed once the text is
        ' printed.
        Using MyFont As New Font(FontName, CType(textHeight, Single))
            Print(str, MyFont, wkDspAll.getX(Me, CSng(x0)), wkDspAll.getY(Me, CSng(y0)))
        End Using
    End Sub

    Public Overrides Sub SetPixelV(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
        MyBase.SetPixelV(x0, y0, color)
        postDraw()
    End Sub

    Public Overridable Sub PaintPicture(ByRef panel As PanelGraphics, ByVal destx As Single, ByVal desty As Single, ByVal destWidth As Single, ByVal destHeicht As Single, ByVal srcx As Single, ByVal srcy As Single, ByVal srcWidth As Single, ByVal srcHeicht As Single, ByVal opt As Integer)

        ' Replaces the bitmap with the clone result and does not repaint the control.
        DrawBitmap = DrawBitmap.Clone(panel, CInt(destx), CInt(desty), CInt(destWidth), CInt(destHeicht), CInt(srcx), CInt(srcy), CLng(opt))

    End Sub
    ''' <summary>
    ''' Works on a clone so the stored bitmap keeps its orientation; outside pixel scale mode the
    ''' copy is flipped vertically before it is drawn.
    ''' </summary>
    Public Overridable Sub ControlImage(ByVal image As Bitmap, ByRef origin As Point)
        If image IsNot Nothing Then
            Dim myImage As Bitmap = CType(image.Clone(), Bitmap)
            If Me.ScaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
                myImage.RotateFlip(RotateFlipType.RotateNoneFlipY)
            End If

            ControlGraphics.DrawImage(myImage, origin)
            myImage.Dispose()

        End If

    End Sub
    Public Sub DrawImage(ByRef image As Bitmap, ByRef origin As Point)
        If image IsNot Nothing Then
            ' Stores a copy of the image and opens a new DrawGraphics on it, so later drawing
            ' lands on the new picture.
            DrawBitmap.Image = CType(image.Clone, Bitmap)
            DrawBitmap.Origin = origin
            DrawGraphics = Graphics.FromImage(DrawBitmap.Image)
            '再表示
            If Update = True Then
                ' Repaints from the caller's image, which at this point has the same content as
                ' the stored copy.
                ControlImage(image, origin)
            End If
        End If
    End Sub

    Public Sub RePaint()
        If Update = True Then
            ControlImage(DrawBitmap.Image(), DrawBitmap.Origin)
        End If
    End Sub
    Public Sub SavePicture(ByRef name As String)
        ' Saves a clone, flipped vertically outside pixel mode, so the saved file has the same
        ' orientation as the control.
        Using _BITMAP As Bitmap = CType(DrawBitmap.Image.Clone(), Bitmap)
            If Me.ScaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
                _BITMAP.RotateFlip(RotateFlipType.RotateNoneFlipY)
            End If

            _BITMAP.Save(name)
        End Using
    End Sub
    Private Sub postDraw()
        If Update = True Then
            If ScaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
                ' The origin undoes the control transform's offset; with OffsetX=50, OffsetY=300
                ' and Height=400 it is (-50, -100), and in pixel mode it would be (-50, -300).
                DrawBitmap.Origin = (New Point(CInt(CSng(-ControlGraphics.Transform.OffsetX)), CInt(CSng(-(Height - ControlGraphics.Transform.OffsetY)))))
            Else
                DrawBitmap.Origin = (New Point(CInt(CSng(-ControlGraphics.Transform.OffsetX)), CInt(CSng(-ControlGraphics.Transform.OffsetY))))
            End If
            ControlImage(DrawBitmap.Image(), DrawBitmap.Origin)
        End If
    End Sub

    ''' <summary>
    ''' Returns the OLE colour at the converted point, or -1 outside the bitmap; for a
    ''' 100-pixel-wide image, X=100 is already outside.
    ''' </summary>
    Public Function Point(ByVal x0 As Single, ByVal y0 As Single) As Integer
        Dim myPoints(0) As PointF
        myPoints(0) = New PointF(x0, y0)
        ToPixelsPoints(myPoints)
        Dim myRectangleInt As New System.Drawing.Rectangle(0, 0, DrawBitmap.Image().Width, DrawBitmap.Image.Height)

        If myRectangleInt.Contains(CInt(myPoints(0).X), CInt(myPoints(0).Y)) = False Then
            Return -1
        End If
        Return CInt(ColorTranslator.ToOle(DrawBitmap.Image.GetPixel(CInt(myPoints(0).X), CInt(myPoints(0).Y))))

    End Function


End Class

''' <summary>
''' Adds a cursor whose HasDisplaied flag records whether it is still visible on the control.
''' </summary>
Public Class PanelGraphicsHasCursor
    Inherits PanelGraphics

    Private _gCursor As CursorOnGraphics

    Public Sub New()
        MyBase.New()
        _gCursor = New CursorOnGraphics()
    End Sub

    Public Property GCursor() As CursorOnGraphics
        Get
            Return _gCursor
        End Get
        Set(ByVal value As CursorOnGraphics)
            _gCursor = value
        End Set
    End Property

    Public Overrides Sub Cls(ByRef color As System.Drawing.Color)
        MyBase.Cls(color)
        ' Clearing erases any drawn cursor, so the flag is reset for it to be drawn again.
        GCursor.HasDisplaied = False
    End Sub

    Public Overrides Sub ControlImage(ByVal image As System.Drawing.Bitmap, ByRef origin As System.Drawing.Point)
        MyBase.ControlImage(image, origin)
        If image IsNot Nothing Then
            'カーソル描画が失われたので、再描画のためフラグを初期化する
            GCursor.HasDisplaied = False
        End If
    End Sub
End Class

#Region "どこからも参照されていない"
Public Class Scalar
    Implements IDisposable

    Private _scale As Drawing2D.Matrix

    Public Sub New()
        _scale = New System.Drawing.Drawing2D.Matrix
    End Sub
    ''' <summary>
    ''' Matrix.Scale multiplies onto the existing matrix, so two calls of SetScale(2, 2) give a
    ''' factor of 4.
    ''' </summary>
    Public Sub SetScale(ByVal x As Single, ByVal y As Single)
        _scale.Scale(x, y)
    End Sub

    Public Function GetScaleX() As Single
        ' Elements(0) and Elements(3) are M11 and M22, which equal the scale factors only while
        ' the matrix holds nothing but scaling.
        Return _scale.Elements(0)
    End Function
    Public Function GetScaleY() As Single
        Return _scale.Elements(3)
    End Function
    Public Function Transform(ByRef fromPoint As PointF) As PointF

        '        Matrix.TransformPoints
        Dim myPoint(0) As PointF
        myPoint(0) = fromPoint

        _scale.TransformPoints(myPoint)

        Return myPoint(0)

    End Function
    Public Sub TransformPoints(ByRef myPoints() As PointF)
        _scale.TransformPoints(myPoints)
    End Sub

    ''' <summary>
    ''' Transforms both corners and then reorders them so the result keeps min below max; with scale
    ''' (1, -1), min (0,0) and max (10,5) become (0,-5) and (10,0).
    ''' </summary>
    Public Function TranfsormMinMax(ByRef fromMinMax As MinMax) As MinMax
        Dim p0 As PointF = Transform(New PointF(fromMinMax.X_MIN, fromMinMax.Y_MIN))
        Dim p1 As PointF = Transform(New PointF(fromMinMax.X_MAX, fromMinMax.Y_MAX))

        If p0.X < p1.X Then
            If p0.Y < p1.Y Then
                Return New MinMax(p0, p1)
            Else
                Return New MinMax(New PointF(p0.X, p1.Y), New PointF(p1.X, p0.Y))
            End If
        Else
            If p0.Y < p1.Y Then
                Return New MinMax(New PointF(p1.X, p0.Y), New PointF(p0.X, p1.Y))
            Else
                Return New MinMax(p1, p0)
            End If

        End If
    End Function

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The matrix is disposed only on the first call.
        If Not Me.disposedValue Then
            _scale.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
#End Region
