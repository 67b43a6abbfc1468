' Provides WinForms drawing hosts built on PanelGraphics. GraphicsWithDeviceContext hands out a
' GDI device context for a PanelGraphics. It does this either through an off-screen bitmap that
' ReleaseHdc later draws onto the panel or, in XOR pen mode, through the panel's own Graphics.
' HasPanelGraphics is a form that owns one PanelGraphics, routes arrow keys to an overridable hook
' and disposes the graphics when it closes. HasTfdataGraphics adds world-coordinate scaling and
' cursor support and implements ITfdataGraphics by forwarding each call to its panel.
' HasTfdataGCollection implements the same interface by repeating each call on every shown form it
' holds.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Each instance serves either the zoomed or the normal view, fixed at construction. GetHdc and
''' ReleaseHdc must be called as a pair with the same PanelGraphics and a parameter object in the
''' same draw mode, because the mode decides which Graphics owns the handle.
''' </summary>
Public Class GraphicsWithDeviceContext
    Implements System.IDisposable

    ' To detect redundant calls
    Private disposedValue As Boolean = False        

    ''' <summary>
    ''' Off-screen bitmap and its Graphics from the latest non-XOR GetHdc. Each such call disposes
    ''' and replaces both, and Dispose frees them.
    ''' </summary>
    Private localBitMap As Bitmap
    Private localGraphics As Graphics

    ''' <summary>
    ''' myZoom decides which display switch value makes GetHdc refuse. It also decides whether
    ''' ReleaseHdc places the bitmap using the zoom origin and dot size or the normal ones.
    ''' </summary>
    Public Sub New(ByVal myZoom As Boolean)
        MyBase.New()
        _isZoom = myZoom
    End Sub

    ' この Class は Disposable パターンを実装します。
    
    'This is a class that implements the Disposable pattern.

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

        ' The disposing argument is not consulted: the bitmap and Graphics are freed on the first
        ' call either way, and later calls only set the flag again.
        If Not Me.disposedValue Then
            If localBitMap IsNot Nothing Then
                localBitMap.Dispose()
            End If
            If localGraphics IsNot Nothing Then
                localGraphics.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region "IDisposable Support"
    ' Visual Basic によるこの Disposable パターンの実装は、Dispose の正しい実装を保証するために推奨されています。

    'This Visual Basic implementation of the Disposable pattern is recommended to ensure the correct implementation of Dispose.

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        ' 上記の Dispose (ByVal disposing As Boolean) を変更しないでください。
        'Do not change the Dispose (ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private _isZoom As Boolean

    ''' <summary>
    ''' Turns a world offset into a whole pixel count by dividing by the dot size and adding 0.5
    ''' before CInt, which itself rounds exact halves to even. Example: W = 10, d_dot = 4 gives 2.5
    ''' + 0.5 = 3.0, so 3; W = −10 gives −2.5 + 0.5 = −2.0, so −2. A d_dot of 0 makes the quotient
    ''' non-finite, and CInt then throws OverflowException.
    ''' </summary>
    Private Function XYRound(ByVal W As Single, ByVal d_dot As Single) As Integer
        If W < 0 Then
            Return CInt((W / d_dot + 0.5))
        Else
            Return CInt((W / d_dot + 0.5))
        End If
    End Function

    ''' <summary>
    ''' Returns 0 without allocating anything when there is no panel, or when the display switch is
    ''' 2 on a normal instance or 1 on a zoomed one; ReleaseHdc treats 0 as nothing to release. VB's
    ''' Or does not short-circuit, so GetDisp_sw is evaluated even when myGraphics is Nothing.
    ''' </summary>
    Public Function GetHdc(Of PrmType As IDspParam)(ByRef myGraphics As PanelGraphics, ByRef prm As PrmType, Optional ByVal doCopy As Boolean = True) As IntPtr
        If myGraphics Is Nothing Or (_isZoom = False And prm.GetDisp_sw() = 2) Or (_isZoom = True And prm.GetDisp_sw() = 1) Then
            GetHdc = 0
            Exit Function
        End If
        ' In every mode except XOR pen, GDI output goes to a private bitmap. The previous bitmap
        ' and Graphics are disposed and rebuilt on each call, so a handle from an earlier call
        ' must already have been released.
        If prm.GetDrawMode <> Vb6Enum_MODULE.Vb6DrawMode.VbXorPen Then
            If localBitMap IsNot Nothing Then
                localBitMap.Dispose()
                localBitMap = Nothing
            End If
            ' With doCopy True the bitmap starts as a clone of the panel's current image, so
            ' existing content is kept. With False it starts as a new bitmap the size of the
            ' panel, with Width and Height converted by CInt.
            If doCopy = True Then
                localBitMap = CType(myGraphics.DrawBitmap.Image.Clone(), Bitmap)
            Else
                localBitMap = New Bitmap(CInt(myGraphics.Width), CInt(myGraphics.Height))
            End If
            If localGraphics IsNot Nothing Then
                localGraphics.Dispose()
                localGraphics = Nothing
            End If
            localGraphics = Graphics.FromImage(localBitMap)
            ' The bitmap's Graphics stays locked by GDI+ until ReleaseHdc hands this handle back.
            GetHdc = localGraphics.GetHdc()
        Else
            ' In XOR pen mode the handle comes straight from the panel's own Graphics, so GDI
            ' output lands on the panel without the bitmap step.
            GetHdc = myGraphics.MyGraphics.GetHdc()
        End If
    End Function

    ''' <summary>
    ''' The draw mode must match the one GetHdc saw, because it decides whether localGraphics or the
    ''' panel's Graphics releases mainHdc. A zero handle releases and draws nothing.
    ''' </summary>
    Public Sub ReleaseHdc(Of PrmType As IDspParam)(ByRef myGraphics As PanelGraphics, ByRef mainHdc As IntPtr, ByRef prm As PrmType)
        Dim zoomx2, zoomy2, zoomtk2 As Single

        ' These origin and dot values are used only in the bitmap branch, to place the image.
        If _isZoom Then
            zoomx2 = prm.GetZoomXmin()
            zoomy2 = prm.GetZoomYmin()
            zoomtk2 = prm.GetZoomDot()
        Else
            zoomx2 = prm.GetXmin()
            zoomy2 = prm.GetYmin()
            zoomtk2 = prm.GetDot()
        End If

        If mainHdc <> 0 Then
            If prm.GetDrawMode <> Vb6Enum_MODULE.Vb6DrawMode.VbXorPen Then
                ' The handle is released first so that GDI drawing is finished and the bitmap's
                ' Graphics is unlocked before the bitmap is read.
                localGraphics.ReleaseHdc(mainHdc)
                ' Draws the bitmap at the pixel offset of the origin: with xmin 10, ymin −10 and
                ' dot 4, the image lands at (3, −2). The bitmap is kept until the next GetHdc or
                ' Dispose rather than freed here.
                myGraphics.DrawImage(localBitMap,
                                     New Point(XYRound(zoomx2, zoomtk2), XYRound(zoomy2, zoomtk2)))
            Else
                myGraphics.MyGraphics.ReleaseHdc(mainHdc)
            End If
        End If
    End Sub

End Class
''' <summary>
''' Form that owns one PanelGraphics. It creates one or takes the caller's, and disposes whichever
''' instance P1Graphics holds when the form closes.
''' </summary>
Public Class HasPanelGraphics
    Inherits System.Windows.Forms.Form


    Public Sub New()
        MyBase.New()
        _P1Graphics = New PanelGraphics
    End Sub
    ''' <summary>
    ''' The passed PanelGraphics is disposed when this form closes, so it must not be needed by
    ''' anything that outlives the form.
    ''' </summary>
    Public Sub New(ByRef myGraphics As PanelGraphics)
        MyBase.New()
        _P1Graphics = myGraphics
    End Sub

    Private _P1Graphics As PanelGraphics
    Public Property P1Graphics() As PanelGraphics
        Get
            Return _P1Graphics
        End Get
        Set(ByVal Value As PanelGraphics)
            ' Replacing the panel does not dispose the previous one; only the instance held at
            ' closing is disposed.
            _P1Graphics = Value
        End Set
    End Property

    ''' <summary>
    ''' Returning True after DirectionKey consumes the arrow keys, so WinForms does not use them to
    ''' move focus. All other keys get the default dialog handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) _
                                                            As Boolean
        If keyData = Keys.Left Or keyData = Keys.Right _
        Or keyData = Keys.Up Or keyData = Keys.Down Then
            DirectionKey(keyData)
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Empty hook; subclasses override it to react to the four arrow keys.
    ''' </summary>
    Protected Overridable Sub DirectionKey(ByVal keyData As System.Windows.Forms.Keys)

    End Sub

    ''' <summary>
    ''' Frees the panel's resources when the form closes; the reference stays in P1Graphics
    ''' afterwards.
    ''' </summary>
    Private Sub HasPanelGraphics_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        P1Graphics.Dispose()
    End Sub
End Class


''' <summary>
''' Fans ITfdataGraphics calls out to a list of HasTfdataGraphics forms. Each drawing call and
''' property setter is repeated on every item whose HasShowed is True. Property getters report the
''' first item's value, shown or not, or a fixed default when the list is empty.
''' </summary>
Public Class HasTfdataGCollection
    Implements ITfdataGraphics

#Region "Collection"
    ''' <summary>
    ''' Type-checked wrapper over CollectionBase's List. Item casts back with CType, Count and Clear
    ''' come from the base class, and the base class rejects Nothing with ArgumentNullException.
    ''' </summary>
    Protected Class GCollection
        Inherits CollectionBase
        Public Function Add(ByVal value As HasTfdataGraphics) As Integer
            Return List.Add(value)
        End Function
        Default Public ReadOnly Property Item(ByVal index As Integer) _
                            As HasTfdataGraphics
            Get
                Return CType(List.Item(index), HasTfdataGraphics)
            End Get
        End Property
        Public Function IndexOf(ByVal value As HasTfdataGraphics) As Integer
            Return List.IndexOf(value)
        End Function
        Public Sub Insert(ByVal index As Integer, _
            ByVal value As HasTfdataGraphics)
            List.Insert(index, value)
        End Sub
        Public Sub Remove(ByVal value As HasTfdataGraphics)
            List.Remove(value)
        End Sub
        Public Function Contains(ByVal value As HasTfdataGraphics) As Boolean
            Return List.Contains(value)
        End Function
    End Class
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Created from the constructor, so it is not Nothing for instances built with New.
    ''' </summary>
    Protected _items As GCollection

    Private Sub InitializeComponent()
        _items = New GCollection()
    End Sub

    ''' <summary>
    ''' The same form can be added more than once and would then receive each call once per entry.
    ''' </summary>
    Public Sub AddItem(ByRef myitem As HasTfdataGraphics)
        _items.Add(myitem)
    End Sub
    ''' <summary>
    ''' Removes only the first matching entry.
    ''' </summary>
    Public Sub RemoveItem(ByRef myitem As HasTfdataGraphics)
        _items.Remove(myitem)
    End Sub

    ''' <summary>
    ''' Closes only the forms that have been shown, then empties the list, so every entry, shown or
    ''' not, is dropped. The For bound is fixed when the loop starts, so the list must not shrink
    ''' while the forms close.
    ''' </summary>
    Public Sub CloseItems()
        Dim i As Integer
        For i = 0 To _items.Count - 1
            If _items(i).HasShowed Then
                _items(i).Close()
            End If
        Next
        _items.Clear()
    End Sub

    Public Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double, ByVal color As Integer, _
            ByVal t1 As Double, ByVal t2 As Double) Implements ITfdataGraphics.Circle
        Dim myItem As HasTfdataGraphics
        ' For Each over the list throws InvalidOperationException if a drawing call adds or
        ' removes items while the loop runs.
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Circle(x0, y0, r, color, t1, t2)
            End If
        Next
    End Sub

    Public Sub Circle(ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer) Implements ITfdataGraphics.Circle
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Circle(x0, y0, r, color)
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' The palette index Lcol goes through UpgradeUtility.PaletteRGB before reaching each panel,
    ''' unlike Line, which passes its color through unchanged.
    ''' </summary>
    Public Sub DLine(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef Lcol As Integer, Optional ByVal winno As Integer = 0) Implements ITfdataGraphics.DLine
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Line(x0, y0, x1, y1, UpgradeUtility.PaletteRGB(Lcol))
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiArc(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, _
            ByVal X3 As Integer, ByVal Y3 As Integer, ByVal X4 As Integer, ByVal Y4 As Integer) Implements ITfdataGraphics.GdiArc
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                ' Forwards x1, y1, x2 and y2 to Arc with 0 and 0 as its last two arguments, the
                ' same call GdiEllipse makes.
                myItem.P1Graphics.Arc(x1, y1, x2, y2, 0, 0)
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Function GdiEllipse(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer Implements ITfdataGraphics.GdiEllipse
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Arc(x1, y1, x2, y2, 0, 0)
            End If
        Next
        ' Returns 1 whether or not any form drew.
        GdiEllipse = 1
    End Function

    Public Sub GdiPolyline(ByRef LPPoint() As System.Drawing.PointF, ByVal nCount As Integer) Implements ITfdataGraphics.GdiPolyline
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                ' CShort throws OverflowException when nCount is above 32767 or below −32768.
                myItem.P1Graphics.Polyline(LPPoint, CShort(nCount))
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) Implements ITfdataGraphics.GdiRectangle
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Rectangle(x1, y1, x2, y2)
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiSetPixelV(ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer) Implements ITfdataGraphics.GdiSetPixelV
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.SetPixelV(X, Y, crColor)
            End If
        Next
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, _
            ByVal color As Integer, Optional ByRef str As String = "") Implements ITfdataGraphics.Line
#Enable Warning IDE1006 ' 命名スタイル
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.Line(x1, y1, x2, y2, color, str)
            End If
        Next
    End Sub

    Public Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer) Implements ITfdataGraphics.PSet
        Dim myItem As HasTfdataGraphics
        For Each myItem In _items
            If myItem.HasShowed Then
                myItem.P1Graphics.PSet(x0, y0, color)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The setter reaches only shown forms, so the getter's value changes only if the first item is
    ''' shown. When the list is empty the getter returns copy pen.
    ''' </summary>
    Public Property P1DrawMode() As Vb6Enum_MODULE.Vb6DrawMode Implements ITfdataGraphics.P1DrawMode
        Get
            If _items.Count = 0 Then
                Return Vb6Enum_MODULE.Vb6DrawMode.VbCopyPen
            Else
                Return _items(0).P1Graphics.DrawMode
            End If
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6DrawMode)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.DrawMode = Value
                End If
            Next
        End Set
    End Property

    Public Property P1DrawStyle() As Vb6Enum_MODULE.Vb6DrawStyle Implements ITfdataGraphics.P1DrawStyle
        Get
            If _items.Count = 0 Then
                Return Vb6Enum_MODULE.Vb6DrawStyle.VbSolid
            Else
                Return _items(0).P1Graphics.DrawStyle
            End If
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6DrawStyle)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.DrawStyle = Value
                End If
            Next
        End Set
    End Property
    Public Property P1DrawWidth() As Integer Implements ITfdataGraphics.P1DrawWidth
        Get
            If _items.Count = 0 Then
                Return 0
            Else
                Return _items(0).P1Graphics.DrawWidth
            End If
        End Get
        Set(ByVal Value As Integer)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.DrawWidth = Value
                End If
            Next
        End Set
    End Property
    Public Property P1FillColor() As Vb6Enum_MODULE.Vb6Color Implements ITfdataGraphics.P1FillColor
        Get
            If _items.Count = 0 Then
                Return Vb6Enum_MODULE.Vb6Color.VbWhite
            Else
                Return _items(0).P1Graphics.FillColor()
            End If
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6Color)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.FillColor = Value
                End If
            Next
        End Set
    End Property
    Public Property P1FillStyle() As Vb6Enum_MODULE.Vb6FillStyle Implements ITfdataGraphics.P1FillStyle
        Get
            If _items.Count = 0 Then
                Return Vb6Enum_MODULE.Vb6FillStyle.VbFSTransparent
            Else
                Return _items(0).P1Graphics.FillStyle()
            End If
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6FillStyle)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.FillStyle = Value
                End If
            Next
        End Set
    End Property
    Public Property P1ForeColor() As Vb6Enum_MODULE.Vb6Color Implements ITfdataGraphics.P1ForeColor
        Get
            If _items.Count = 0 Then
                Return Vb6Enum_MODULE.Vb6Color.VbWhite
            Else
                Return _items(0).P1Graphics.ForeColor()
            End If
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6Color)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.ForeColor = Value
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same pattern: False when the list is empty, otherwise the first item's update flag.
    ''' </summary>
    Public Property P1Update() As Boolean Implements ITfdataGraphics.P1Update
        Get
            If _items.Count = 0 Then
                Return False
            Else
                Return _items(0).P1Graphics.Update()
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.P1Graphics.Update = Value
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Goes through each form's SCursor rather than its panel, and returns Cursors.Default when the
    ''' list is empty.
    ''' </summary>
    Public Property P1Cursor() As System.Windows.Forms.Cursor Implements ITfdataGraphics.P1Cursor
        Get
            If _items.Count = 0 Then
                Return Cursors.Default
            Else
                Return _items(0).SCursor
            End If
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            Dim myItem As HasTfdataGraphics
            For Each myItem In _items
                If myItem.HasShowed Then
                    myItem.SCursor = value
                End If
            Next
        End Set
    End Property
End Class

''' <summary>
''' Drawing form that keeps world bounds and unit conversions set by InitP1Scales. ConvX and ConvY
''' use these to map panel dots back to world values. It implements ITfdataGraphics by forwarding
''' each call to its own panel.
''' </summary>
Public Class HasTfdataGraphics
    Inherits HasPanelGraphics
    Implements ITfdataGraphics

    ' The cursor members below draw through a PanelGraphicsHasCursor.
    Public Sub New()
        MyBase.New(New PanelGraphicsHasCursor)
    End Sub



#Region "min,max"
    ''' <summary>
    ''' World bounds; ConvX measures from MinX and ConvY measures from MaxY.
    ''' </summary>
    Private _mx1 As Double
    Private _my1 As Double
    Private _mx2 As Double
    Private _my2 As Double

    Public Overridable Property MinX() As Double
        Get
            MinX = _mx1
        End Get
        Set(ByVal Value As Double)
            _mx1 = Value
        End Set
    End Property

    Public Overridable Property MinY() As Double
        Get
            MinY = _my1
        End Get
        Set(ByVal Value As Double)
            _my1 = Value
        End Set
    End Property
    Public Overridable Property MaxX() As Double
        Get
            MaxX = _mx2
        End Get
        Set(ByVal Value As Double)
            _mx2 = Value
        End Set
    End Property
    Public Overridable Property MaxY() As Double
        Get
            MaxY = _my2
        End Get
        Set(ByVal Value As Double)
            _my2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Goes through the Overridable properties, so a subclass's overrides see each value.
    ''' </summary>
    Public Overridable Sub SetMinMax(ByVal myMinx As Double, ByVal myMiny As Double, ByVal myMaxx As Double, _
                                ByVal myMaxy As Double)
        MinX = myMinx
        MinY = myMiny
        MaxX = myMaxx
        MaxY = myMaxy
    End Sub
#End Region

    ''' <summary>
    ''' HasTfdataGCollection forwards drawing calls to a form, and CloseItems closes it, only while
    ''' this is True.
    ''' </summary>
    Private _hasShowed As Boolean

    Public Property HasShowed() As Boolean
        Get
            HasShowed = _hasShowed
        End Get
        Set(ByVal Value As Boolean)
            _hasShowed = Value
        End Set
    End Property

    ''' <summary>
    ''' Pixels per world unit along each axis, set by InitP1Scales.
    ''' </summary>
    Dim _pol_xc As Double
    Dim _pol_yc As Double
    Public Property PixelPerMmX() As Double
        Get
            Return _pol_xc
        End Get
        Set(ByVal Value As Double)
            _pol_xc = Value
        End Set
    End Property
    Public Property PixelPerMmY() As Double
        Get
            Return _pol_yc
        End Get
        Set(ByVal Value As Double)
            _pol_yc = Value
        End Set
    End Property

    ''' <summary>
    ''' Until InitP1Scales and the Twip setters run, the per-twip factors are 1 and the dot size and
    ''' twip extents are 0. While MmPerDot is 0, ConvX and ConvY return MinX and MaxY for any input.
    ''' </summary>
    Dim _twip_to_sX As Single = 1
    Dim _twip_to_sY As Single = 1
    Dim _dot1_size_m As Single = 0
    Private _twipHeight As Single = 0
    Private _twipWidth As Single = 0

    Private Sub InitializeComponent()
        _dot1_size_m = 0
        _hasShowed = False
        _localCursor = Cursors.Default
        _mx1 = 0
        _mx2 = 0
        _my1 = 0
        _my2 = 0
        _pol_xc = 0
        _pol_yc = 0
        _twip_to_sX = 1
        _twip_to_sY = 1
        _twipHeight = 0
        _twipWidth = 0
    End Sub

    Public Property MmPerTwipX() As Single
        Get
            Return _twip_to_sX
        End Get
        Set(ByVal Value As Single)
            _twip_to_sX = Value
        End Set
    End Property
    Public Property MmPerTwipY() As Single
        Get
            Return _twip_to_sY
        End Get
        Set(ByVal Value As Single)
            _twip_to_sY = Value
        End Set
    End Property
    Public Property MmPerDot() As Single
        Get
            Return _dot1_size_m
        End Get
        Set(ByVal Value As Single)
            _dot1_size_m = Value
        End Set
    End Property
    Public Property TwipHeight() As Single
        Get
            Return _twipHeight
        End Get
        Set(ByVal Value As Single)
            _twipHeight = Value
        End Set
    End Property
    Public Property TwipWidth() As Single
        Get
            Return _twipWidth
        End Get
        Set(ByVal Value As Single)
            _twipWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' TwipWidth and TwipHeight must be set before this is called. Example: world (0,0)–(100,50),
    ''' TwipWidth 3000, TwipHeight 1500, p_twip 15 gives MmPerTwip 100/3000 and 50/1500 ≈ 0.0333.
    ''' The panel is 3000/15 = 200 dots wide, so MmPerDot = 0.5, PixelPerMmX = (200−1)/100 = 1.99
    ''' and PixelPerMmY = (100−1)/50 = 1.98. A zero twip extent, p_twip or world width yields
    ''' non-finite or zero scales rather than an exception, because the arithmetic is floating
    ''' point.
    ''' </summary>
    Public Overridable Sub InitP1Scales(ByVal wx1 As Double, ByVal wy1 As Double, ByVal wx2 As Double, _
        ByVal wy2 As Double, ByVal p_twip As Short)
        SetMinMax(wx1, wy1, wx2, wy2)
        ' Passes (wx1, wy2) before (wx2, wy1), with the y values swapped relative to the bounds,
        ' which matches ConvY measuring down from MaxY.
        P1Graphics.Scale(CSng(wx1), CSng(wy2), CSng(wx2), CSng(wy1), Vb6Enum_MODULE.Vb6ScaleMode.VbUser)
        MmPerTwipX = CSng((wx2 - wx1) / TwipWidth)
        MmPerTwipY = CSng((wy2 - wy1) / TwipHeight)
        ' MmPerDot comes from the X extent only, and ConvY applies it to Y as well.
        MmPerDot = CSng((wx2 - wx1) / (TwipWidth / p_twip))
        PixelPerMmX = ((TwipWidth / p_twip) - 1) / (wx2 - wx1)
        PixelPerMmY = ((TwipHeight / p_twip) - 1) / (wy2 - wy1)
    End Sub

    Public ReadOnly Property GCursor() As CursorOnGraphics
        Get
            ' CType throws InvalidCastException if P1Graphics has been replaced by a panel of
            ' another type.
            Return (CType(P1Graphics, PanelGraphicsHasCursor).GCursor)
        End Get
    End Property
    Private _localCursor As Cursor = Cursors.Default
    ''' <summary>
    ''' The base version only stores the cursor; P1Cursor here and in the collection read and write
    ''' it on each form.
    ''' </summary>
    Public Overridable Property SCursor() As Cursor
        Get
            Return _localCursor
        End Get
        Set(ByVal value As Cursor)
            _localCursor = value
        End Set
    End Property

    Public Function ConvX(ByVal x As Single) As Single
        ' With MinX 0 and MmPerDot 0.5, dot 10 gives 5.
        Return CSng(MinX + x * MmPerDot)
    End Function

    Public Function ConvY(ByVal y As Single) As Single
        ' Dot rows count down from the top, so they are subtracted from MaxY: MaxY 50, MmPerDot
        ' 0.5 and y 10 give 45.
        Return CSng(MaxY - y * MmPerDot)
    End Function

    Public Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double, ByVal color As Integer, _
            ByVal t1 As Double, ByVal t2 As Double) Implements ITfdataGraphics.Circle
        P1Graphics.Circle(x0, y0, r, color, t1, t2)
    End Sub

    Public Sub Circle(ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer) Implements ITfdataGraphics.Circle
        P1Graphics.Circle(x0, y0, r, color)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub DLine(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef Lcol As Integer, Optional ByVal winno As Integer = 0) Implements ITfdataGraphics.DLine
#Enable Warning IDE1006 ' 命名スタイル
        ' Converts Lcol with UpgradeUtility.PaletteRGB, unlike Line, which passes its color as
        ' given.
        P1Graphics.Line(x0, y0, x1, y1, UpgradeUtility.PaletteRGB(Lcol))
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiArc(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, _
            ByVal X3 As Integer, ByVal Y3 As Integer, ByVal X4 As Integer, ByVal Y4 As Integer) Implements ITfdataGraphics.GdiArc
#Enable Warning IDE1006 ' 命名スタイル
        ' Passes only the first four coordinates, with 0 and 0 for Arc's last two arguments.
        P1Graphics.Arc(x1, y1, x2, y2, 0, 0)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Function GdiEllipse(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer Implements ITfdataGraphics.GdiEllipse
#Enable Warning IDE1006 ' 命名スタイル
        P1Graphics.Arc(x1, y1, x2, y2, 0, 0)
        Return 1
    End Function

    Public Sub GdiPolyline(ByRef LPPoint() As System.Drawing.PointF, ByVal nCount As Integer) Implements ITfdataGraphics.GdiPolyline
        P1Graphics.Polyline(LPPoint, CShort(nCount))
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) Implements ITfdataGraphics.GdiRectangle
#Enable Warning IDE1006 ' 命名スタイル
        P1Graphics.Rectangle(x1, y1, x2, y2)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub GdiSetPixelV(ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer) Implements ITfdataGraphics.GdiSetPixelV
#Enable Warning IDE1006 ' 命名スタイル
        P1Graphics.SetPixelV(X, Y, crColor)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Public Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, _
            ByVal color As Integer, Optional ByRef str As String = "") Implements ITfdataGraphics.Line
#Enable Warning IDE1006 ' 命名スタイル
        P1Graphics.Line(x1, y1, x2, y2, color, str)
    End Sub

    Public Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer) Implements ITfdataGraphics.PSet
        P1Graphics.PSet(x0, y0, color)
    End Sub

    ''' <summary>
    ''' Unlike the collection, these properties read and write the panel directly, with no HasShowed
    ''' check and no defaults.
    ''' </summary>
    Public Property P1DrawMode() As Vb6Enum_MODULE.Vb6DrawMode Implements ITfdataGraphics.P1DrawMode
        Get
            Return P1Graphics.DrawMode
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6DrawMode)
            P1Graphics.DrawMode = Value
        End Set
    End Property

    Public Property P1DrawStyle() As Vb6Enum_MODULE.Vb6DrawStyle Implements ITfdataGraphics.P1DrawStyle
        Get
            Return P1Graphics.DrawStyle
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6DrawStyle)
            P1Graphics.DrawStyle = Value
        End Set
    End Property
    Public Property P1DrawWidth() As Integer Implements ITfdataGraphics.P1DrawWidth
        Get
            Return P1Graphics.DrawWidth
        End Get
        Set(ByVal Value As Integer)
            P1Graphics.DrawWidth = Value
        End Set
    End Property
    Public Property P1FillColor() As Vb6Enum_MODULE.Vb6Color Implements ITfdataGraphics.P1FillColor
        Get
            Return P1Graphics.FillColor()
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6Color)
            P1Graphics.FillColor = Value
        End Set
    End Property
    Public Property P1FillStyle() As Vb6Enum_MODULE.Vb6FillStyle Implements ITfdataGraphics.P1FillStyle
        Get
            Return P1Graphics.FillStyle()
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6FillStyle)
            P1Graphics.FillStyle = Value
        End Set
    End Property
    Public Property P1ForeColor() As Vb6Enum_MODULE.Vb6Color Implements ITfdataGraphics.P1ForeColor
        Get
            Return P1Graphics.ForeColor()
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.Vb6Color)
            P1Graphics.ForeColor = Value
        End Set
    End Property
    Public Property P1Update() As Boolean Implements ITfdataGraphics.P1Update
        Get
            Return P1Graphics.Update()
        End Get
        Set(ByVal Value As Boolean)
            P1Graphics.Update = Value
        End Set
    End Property

    Public Property P1Cursor() As System.Windows.Forms.Cursor Implements ITfdataGraphics.P1Cursor
        Get
            ' Goes through the Overridable SCursor, so a subclass's override decides what is
            ' stored.
            Return Me.SCursor
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            Me.SCursor = value
        End Set
    End Property

    Public Sub P1CursorString(str As String)
        ' Delegates through GCursor, so it needs the panel to still be a PanelGraphicsHasCursor.
        GCursor.CursorString(str)
    End Sub

    Public Sub P1ClearCString()
        GCursor.ClearCS()
    End Sub
End Class
