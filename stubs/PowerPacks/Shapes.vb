' Stand-in for Microsoft.VisualBasic.PowerPacks, which is not on this machine: line, oval and rectangle shapes.
' A ShapeContainer takes no room of its own: it draws its shapes on its parent (offset by its Location, under the
' parent's other controls) and hands them the parent's mouse events over them, so the parent's own drawing and
' mouse handling stay as they are.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    Public Enum FillStyle
        Transparent = 0
        Solid = 1
        ''' <summary>
        ''' Only three of the PowerPacks fill styles are declared, and Draw paints only Solid and
        ''' DiagonalCross.
        ''' </summary>
        DiagonalCross = 7
    End Enum

    Public Class ShapeContainer
        Inherits UserControl

        Private ReadOnly _shapes As ShapeCollection
        Private _host As Control

        Public Sub New()
            _shapes = New ShapeCollection(Me)
            Visible = False
        End Sub

        Public ReadOnly Property Shapes() As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        ' never shown itself, so it neither hides the parent's drawing nor takes its mouse input
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            MyBase.SetVisibleCore(False)
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If _host IsNot Nothing Then
                RemoveHandler _host.Paint, AddressOf HostPaint
                RemoveHandler _host.MouseDown, AddressOf HostMouseDown
                RemoveHandler _host.MouseMove, AddressOf HostMouseMove
                RemoveHandler _host.MouseClick, AddressOf HostMouseClick
                _host.Invalidate()
            End If
            _host = Parent
            If _host IsNot Nothing Then
                AddHandler _host.Paint, AddressOf HostPaint
                AddHandler _host.MouseDown, AddressOf HostMouseDown
                AddHandler _host.MouseMove, AddressOf HostMouseMove
                AddHandler _host.MouseClick, AddressOf HostMouseClick
                _host.Invalidate()
            End If
        End Sub

        ''' <summary>Repaints the part of the parent under a shape (rectangle in this container's coordinates).</summary>
        Friend Sub InvalidateArea(ByVal r As Rectangle)
            If _host Is Nothing OrElse r.IsEmpty Then Exit Sub
            r.Offset(Location)
            _host.Invalidate(r)
        End Sub

        Private Sub HostPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim state As GraphicsState = e.Graphics.Save()
            e.Graphics.SetClip(Bounds, CombineMode.Intersect)
            e.Graphics.TranslateTransform(Left, Top)
            For Each s As Shape In _shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
            e.Graphics.Restore(state)
        End Sub

        ' the topmost visible, enabled shape under the point, the last one drawn first
        Private Function HitShape(ByVal e As MouseEventArgs) As Shape
            For i As Integer = _shapes.Count - 1 To 0 Step -1
                Dim s As Shape = _shapes(i)
                If s.Visible AndAlso s.Enabled AndAlso s.HitTest(e.X - Left, e.Y - Top) Then Return s
            Next
            Return Nothing
        End Function

        Private Function ToShape(ByVal s As Shape, ByVal e As MouseEventArgs) As MouseEventArgs
            Dim o As Point = s.Origin
            Return New MouseEventArgs(e.Button, e.Clicks, e.X - Left - o.X, e.Y - Top - o.Y, e.Delta)
        End Function

        Private Sub HostMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim s As Shape = HitShape(e)
            If s IsNot Nothing Then s.OnMouseDown(ToShape(s, e))
        End Sub

        Private Sub HostMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim s As Shape = HitShape(e)
            If s IsNot Nothing Then s.OnMouseMove(ToShape(s, e))
        End Sub

        Private Sub HostMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim s As Shape = HitShape(e)
            If s IsNot Nothing Then s.OnClick(ToShape(s, e))
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits Collection(Of Shape)

        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(ByVal owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
            If item.Parent IsNot Nothing AndAlso item.Parent IsNot _owner Then item.Parent.Shapes.Remove(item)
            MyBase.InsertItem(index, item)
            item.SetParent(_owner)
            item.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As Shape = Me(index)
            item.Invalidate()
            MyBase.RemoveItem(index)
            item.SetParent(Nothing)
        End Sub
    End Class

    Public MustInherit Class Shape
        Inherits Component

        Private _parent As ShapeContainer
        Private _visible As Boolean = True
        Private _borderColor As Color = SystemColors.WindowText
        Private _borderWidth As Integer = 1
        Private _borderStyle As DashStyle = DashStyle.Solid

        Public Property Name As String = ""
        Public Property Enabled As Boolean = True
        ''' <summary>
        ''' This value is only stored and nothing here draws with it, whereas PowerPacks draws a
        ''' focus outline in this color around a focused shape.
        ''' </summary>
        Public Property SelectionColor As Color = SystemColors.Highlight
        Public Property Tag As Object

        ''' <summary>
        ''' Only Click, MouseDown and MouseMove are raised here, whereas the PowerPacks Shape also
        ''' raises MouseUp, DoubleClick and other mouse events.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler

        Public Property Parent() As ShapeContainer
            Get
                Return _parent
            End Get
            Set(ByVal value As ShapeContainer)
                If value Is _parent Then Exit Property
                If _parent IsNot Nothing Then _parent.Shapes.Remove(Me)
                If value IsNot Nothing Then value.Shapes.Add(Me)
            End Set
        End Property

        Friend Sub SetParent(ByVal value As ShapeContainer)
            _parent = value
        End Sub

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If value = _visible Then Exit Property
                _visible = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return _borderColor
            End Get
            Set(ByVal value As Color)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderWidth() As Integer
            Get
                Return _borderWidth
            End Get
            Set(ByVal value As Integer)
                Invalidate()
                _borderWidth = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property BorderStyle() As DashStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As DashStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Sub Refresh()
            Invalidate()
            If _parent IsNot Nothing AndAlso _parent.Parent IsNot Nothing Then _parent.Parent.Update()
        End Sub

        ''' <summary>Repaints the area the shape covers now.</summary>
        Friend Sub Invalidate()
            If _parent Is Nothing Then Exit Sub
            Dim r As Rectangle = Extent()
            r.Inflate(_borderWidth + 1, _borderWidth + 1)
            _parent.InvalidateArea(r)
        End Sub

        Protected Function CreatePen() As Pen
            Return New Pen(_borderColor, _borderWidth) With {.DashStyle = _borderStyle}
        End Function

        ''' <summary>The shape's bounding rectangle in its container.</summary>
        Friend MustOverride Function Extent() As Rectangle
        ''' <summary>The point the shape's mouse coordinates count from.</summary>
        Friend MustOverride ReadOnly Property Origin() As Point
        Friend MustOverride Sub Draw(ByVal g As Graphics)
        Friend MustOverride Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean

        Friend Sub OnClick(ByVal e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Friend Sub OnMouseDown(ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Sub OnMouseMove(ByVal e As MouseEventArgs)
            RaiseEvent MouseMove(Me, e)
        End Sub
    End Class

    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer

        Public Sub New()
        End Sub

        Private Sub SetEnd(ByRef field As Integer, ByVal value As Integer)
            If field = value Then Exit Sub
            Invalidate()
            field = value
            Invalidate()
        End Sub

        Public Property X1() As Integer
            Get
                Return _x1
            End Get
            Set(ByVal value As Integer)
                SetEnd(_x1, value)
            End Set
        End Property

        Public Property Y1() As Integer
            Get
                Return _y1
            End Get
            Set(ByVal value As Integer)
                SetEnd(_y1, value)
            End Set
        End Property

        Public Property X2() As Integer
            Get
                Return _x2
            End Get
            Set(ByVal value As Integer)
                SetEnd(_x2, value)
            End Set
        End Property

        Public Property Y2() As Integer
            Get
                Return _y2
            End Get
            Set(ByVal value As Integer)
                SetEnd(_y2, value)
            End Set
        End Property

        Friend Overrides Function Extent() As Rectangle
            Return Rectangle.FromLTRB(Math.Min(_x1, _x2), Math.Min(_y1, _y2), Math.Max(_x1, _x2) + 1, Math.Max(_y1, _y2) + 1)
        End Function

        Friend Overrides ReadOnly Property Origin() As Point
            Get
                Return Extent().Location
            End Get
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using p As Pen = CreatePen()
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub

        ' within half the border width (at least 3 pixels) of the segment
        Friend Overrides Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean
            Dim dx As Double = _x2 - _x1, dy As Double = _y2 - _y1
            Dim len2 As Double = dx * dx + dy * dy
            Dim t As Double = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((x - _x1) * dx + (y - _y1) * dy) / len2)))
            Dim px As Double = _x1 + t * dx - x, py As Double = _y1 + t * dy - y
            Return Math.Sqrt(px * px + py * py) <= Math.Max(3, BorderWidth / 2)
        End Function
    End Class

    ''' <summary>A shape inside a rectangle: back, fill and border.</summary>
    Public MustInherit Class SimpleShape
        Inherits Shape

        Private _bounds As New Rectangle(0, 0, 75, 23)
        Private _backColor As Color = SystemColors.Control
        Private _backStyle As BackStyle = BackStyle.Transparent
        Private _fillColor As Color = Color.Black
        Private _fillStyle As FillStyle = FillStyle.Transparent

        ''' <summary>
        ''' This value is kept but never drawn, whereas PowerPacks blends FillColor toward it when a
        ''' gradient fill style is set.
        ''' </summary>
        Public Property FillGradientColor As Color = Color.Transparent

        Public Sub SetBounds(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            SetRect(New Rectangle(x, y, width, height))
        End Sub

        Private Sub SetRect(ByVal r As Rectangle)
            If r = _bounds Then Exit Sub
            Invalidate()
            _bounds = r
            Invalidate()
        End Sub

        Public Property Location() As Point
            Get
                Return _bounds.Location
            End Get
            Set(ByVal value As Point)
                SetRect(New Rectangle(value, _bounds.Size))
            End Set
        End Property

        Public Property Size() As Size
            Get
                Return _bounds.Size
            End Get
            Set(ByVal value As Size)
                SetRect(New Rectangle(_bounds.Location, value))
            End Set
        End Property

        Public Property Left() As Integer
            Get
                Return _bounds.X
            End Get
            Set(ByVal value As Integer)
                SetRect(New Rectangle(value, _bounds.Y, _bounds.Width, _bounds.Height))
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return _bounds.Y
            End Get
            Set(ByVal value As Integer)
                SetRect(New Rectangle(_bounds.X, value, _bounds.Width, _bounds.Height))
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return _bounds.Width
            End Get
            Set(ByVal value As Integer)
                SetRect(New Rectangle(_bounds.X, _bounds.Y, value, _bounds.Height))
            End Set
        End Property

        Public Property Height() As Integer
            Get
                Return _bounds.Height
            End Get
            Set(ByVal value As Integer)
                SetRect(New Rectangle(_bounds.X, _bounds.Y, _bounds.Width, value))
            End Set
        End Property

        Public Property BackColor() As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                Invalidate()
            End Set
        End Property

        Public Property BackStyle() As BackStyle
            Get
                Return _backStyle
            End Get
            Set(ByVal value As BackStyle)
                _backStyle = value
                Invalidate()
            End Set
        End Property

        Public Property FillColor() As Color
            Get
                Return _fillColor
            End Get
            Set(ByVal value As Color)
                _fillColor = value
                Invalidate()
            End Set
        End Property

        Public Property FillStyle() As FillStyle
            Get
                Return _fillStyle
            End Get
            Set(ByVal value As FillStyle)
                _fillStyle = value
                Invalidate()
            End Set
        End Property

        Friend Overrides Function Extent() As Rectangle
            Return _bounds
        End Function

        Friend Overrides ReadOnly Property Origin() As Point
            Get
                Return _bounds.Location
            End Get
        End Property

        ''' <summary>The outline inside the bounds.</summary>
        Protected MustOverride Function Outline(ByVal r As Rectangle) As GraphicsPath

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim r As Rectangle = _bounds
            r.Width -= 1 : r.Height -= 1
            Using path As GraphicsPath = Outline(r)
                If _backStyle = BackStyle.Opaque Then
                    Using b As New SolidBrush(_backColor)
                        g.FillPath(b, path)
                    End Using
                End If
                If _fillStyle = FillStyle.Solid Then
                    Using b As New SolidBrush(_fillColor)
                        g.FillPath(b, path)
                    End Using
                ElseIf _fillStyle = FillStyle.DiagonalCross Then
                    Using b As New HatchBrush(HatchStyle.DiagonalCross, _fillColor, Color.Transparent)
                        g.FillPath(b, path)
                    End Using
                End If
                Using p As Pen = CreatePen()
                    g.DrawPath(p, path)
                End Using
            End Using
        End Sub

        Friend Overrides Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean
            Using path As GraphicsPath = Outline(_bounds)
                Return path.IsVisible(x, y)
            End Using
        End Function
    End Class

    Public Class RectangleShape
        Inherits SimpleShape

        ''' <summary>
        ''' Setting this does not repaint the shape, unlike the other properties here, so a new
        ''' radius shows only at the next repaint, whereas PowerPacks redraws the shape when it
        ''' changes.
        ''' </summary>
        Public Property CornerRadius As Integer

        Public Sub New()
        End Sub

        Protected Overrides Function Outline(ByVal r As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath
            Dim d As Integer = Math.Min(CornerRadius * 2, Math.Min(r.Width, r.Height))
            If d <= 0 Then
                path.AddRectangle(r)
            Else
                path.AddArc(r.X, r.Y, d, d, 180, 90)
                path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                path.CloseFigure()
            End If
            Return path
        End Function
    End Class

    Public Class OvalShape
        Inherits SimpleShape

        Public Sub New()
        End Sub

        Protected Overrides Function Outline(ByVal r As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath
            path.AddEllipse(r)
            Return path
        End Function
    End Class

End Namespace
