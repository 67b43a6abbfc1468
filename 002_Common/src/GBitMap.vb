''' <summary>
''' Wraps a Bitmap together with an origin point and owns the bitmap. Replacing Image or calling
''' Dispose disposes the bitmap it holds. The constructor behind the first Clone takes its own clone
''' of the source bitmap, so the source image must not be Nothing. The second Clone cuts a rectangle
''' out of the image into a new wrapper placed at a given origin.
''' </summary>
Public Class GBitMap
    Implements IDisposable
    ''' <summary>
    ''' Bitmap Data
    ''' </summary>
    Private _image As Bitmap
    Private _origin As Point
    ' For IDisposable interface support
    Private disposedValue As Boolean = False
    Public Sub New()
        _image = Nothing
        _origin = New Point
    End Sub
    Protected Sub New(ByRef myGbitmap As GBitMap)
        _image = myGbitmap._image.Clone
        _origin = myGbitmap._origin
    End Sub
    Public Function Clone() As GBitMap
        Return New GBitMap(Me)
    End Function
    Public Property Image() As Bitmap
        Get
            Return _image
        End Get
        Set(ByVal Value As Bitmap)
            ' Assigning the bitmap that is already held disposes that same bitmap, so callers must
            ' pass a different one and stop using the old one.
            If Not _image Is Nothing Then
                _image.Dispose()
            End If
            _image = Value
        End Set
    End Property
    Public Property Origin() As Point
        Get
            Return _origin
        End Get
        Set(ByVal Value As Point)
            _origin = Value
        End Set
    End Property


    ''' <summary>
    ''' The source rectangle takes srcx and srcy with the destination width and height, and it must
    ''' lie inside the image; destx and desty become the new origin.
    ''' </summary>
    Public Function Clone(ByRef destGraphics As PanelGraphics, ByVal destx As Integer, ByVal desty As Integer, ByVal destwidth As Integer, ByVal destheight As Integer, ByVal srcx As Integer, ByVal srcy As Integer, ByVal opt As Long) As GBitMap
        Dim mypoint As Rectangle
        Dim bt As New GBitMap
        mypoint = New Rectangle
        mypoint.X = srcx
        mypoint.Y = srcy
        mypoint.Width = destwidth
        mypoint.Height = destheight
        bt.Image = Image.Clone(mypoint, Image.PixelFormat)
        bt.Origin = New Point(destx, desty)
        Return bt

    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The bitmap is disposed at most once, whatever value disposing holds.
        If Not Me.disposedValue Then
            If Not _image Is Nothing Then
                _image.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
