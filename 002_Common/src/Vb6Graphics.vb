' Emulates VB6-style drawing on a System.Drawing.Graphics. Callers set colors, line width, line
' style, font and a coordinate scale, then call PSet, Line, Circle, Arc, Print and similar methods
' with coordinates in those scale units. The drawing methods first turn their coordinates into
' pixels through ToPixelsPoints or ToPixelsRectangle. Those use ToPixelMatrix for the user scale
' and Compatibility.VB6 conversions for named units, and the shapes are then drawn through
' DrawGraphics with one shared Pen and Brush. The pen and brush carry ForeColor and FillColor;
' overloads that take a color recolor them for one call and restore them afterwards. The drawing
' position is kept in pixels and converted back to scale units when read, and MyGraphics must be
' assigned before drawing.
Option Strict Off
Option Explicit On

Imports System.Drawing

''' <summary>
''' Fields are set in InitializeComponent rather than through the property setters, so the Pen and
''' Brush keep their constructor colors and widths until a setter runs.
''' </summary>
Public Class Vb6Graphics

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'フィールド
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected _width As Single
	''' <summary>
	''' Size of the drawing surface in pixels, together with _width. Scale compares the requested
	''' range with it and divides by it, so both should be set before Scale is called.
	''' </summary>
	Protected _height As Single
	''' <summary>
	''' User-to-pixel transform built by Scale. The conversion helpers apply it only when ScaleMode
	''' is VbUser, and it is a separate object from MyGraphics.Transform.
	''' </summary>
	Private _matrix As System.Drawing.Drawing2D.Matrix
	''' <summary>
	''' Target surface; stays Nothing until MyGraphics or DrawGraphics is assigned.
	''' </summary>
	Private _graphics As System.Drawing.Graphics
	''' <summary>
	''' Shared pen and brush. ForeColor, DrawWidth and DrawStyle write into the pen and FillColor
	''' into the brush; drawing overloads recolor them temporarily and then restore them from
	''' ForeColor and FillColor.
	''' </summary>
	Private _pen As New System.Drawing.Pen(Drawing.Color.Black)
	Private _brush As New System.Drawing.SolidBrush(Drawing.Color.Black)

	Private _foreColor As Vb6Enum_MODULE.Vb6Color
	Private _fillColor As Vb6Enum_MODULE.Vb6Color
	Private _fillStyle As Vb6Enum_MODULE.Vb6FillStyle
	''' <summary>
	''' Drawing position stored in pixels, not in scale units; the CurrentX and CurrentY properties
	''' convert on every read and write.
	''' </summary>
	Private _currentX As Single
	Private _currentY As Single
	''' <summary>
	''' Starts at 0 while the pen keeps its default width of 1, because InitializeComponent does not
	''' go through the DrawWidth setter.
	''' </summary>
	Private _drawWidth As Integer
	Private _drawMode As Vb6Enum_MODULE.Vb6DrawMode
	Private _drawStyle As Vb6Enum_MODULE.Vb6DrawStyle
	Private _fontName As String
	Private _fontSize As Single
	Private _fontTransparent As Boolean
	Private _scaleMode As Vb6Enum_MODULE.Vb6ScaleMode

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'コンストラクタ
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'初期化の設定
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Private Sub InitializeComponent()
		_width = 0.0#
		_height = 0.0#
		_foreColor = Vb6Enum_MODULE.Vb6Color.VbBlack
		_fillColor = Vb6Enum_MODULE.Vb6Color.VbBlack
		_fillStyle = Vb6Enum_MODULE.Vb6FillStyle.VbFSTransparent
		_currentX = 0.0#
		_currentY = 0.0#
		_drawWidth = 0
		_drawMode = Vb6Enum_MODULE.Vb6DrawMode.VbCopyPen
		_drawStyle = Vb6Enum_MODULE.Vb6DrawStyle.VbSolid
		_scaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels
		_fontSize = 9.0#
		_fontName = "MS UI Gothic"
		_fontTransparent = True
		_matrix = New Drawing2D.Matrix
		_graphics = Nothing
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：幅
	'戻地：－
	'書式：Width
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Property Width() As Single
		Get
			'---戻り値の設定
			Width = _width
		End Get
		Set(ByVal value As Single)
			_width = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：高さ
	'戻地：－
	'書式：Height
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Property Height() As Single
		Get
			'---戻り値の設定
			Height = _height
		End Get
		Set(ByVal value As Single)
			_height = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：スケース変換行列
	'戻地：－
	'書式：ToPixelMatrix
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Property ToPixelMatrix() As System.Drawing.Drawing2D.Matrix
		Get
			'---戻り値の設定
			ToPixelMatrix = _matrix
		End Get
		Set(ByVal value As System.Drawing.Drawing2D.Matrix)
			_matrix = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画デバイス
	'戻地：－
	'書式：MyGraphics
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Property MyGraphics() As Drawing.Graphics
		Get
			'---戻り値の設定
			MyGraphics = _graphics
		End Get
		Set(ByVal value As Drawing.Graphics)
			_graphics = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画デバイス
	'戻地：－
	'書式：DrawGraphics
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Overridable Property DrawGraphics() As System.Drawing.Graphics
		Get
			Try
				' An empty clip means nothing drawn would show, so Nothing is returned; Rectangle
				' tests for that result.
				If _graphics.IsClipEmpty Then
					DrawGraphics = Nothing
					Exit Property
				End If
			Catch ex As Exception
				' Reading IsClipEmpty on an unassigned or disposed Graphics throws, and that case
				' also yields Nothing instead of propagating the exception.
				DrawGraphics = Nothing
				Exit Property
			End Try
			'---戻り値の設定
			DrawGraphics = _graphics
		End Get
		Set(ByVal value As Drawing.Graphics)
			_graphics = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ペン
	'戻地：－
	'書式：Pen
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Property Pen() As System.Drawing.Pen
		Get
			'---戻り値の設定
			Pen = _pen
		End Get
		Set(ByVal value As System.Drawing.Pen)
			_pen = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ブラシ
	'戻地：－
	'書式：Brush
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Property Brush() As System.Drawing.SolidBrush
		Get
			'---戻り値の設定
			Brush = _brush
		End Get
		Set(ByVal value As System.Drawing.SolidBrush)
			_brush = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画色
	'戻地：－
	'書式：ForeColor
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property ForeColor() As Vb6Enum_MODULE.Vb6Color
		Get
			'---戻り値の設定
			ForeColor = _foreColor
		End Get
		Set(ByVal pValue As Vb6Enum_MODULE.Vb6Color)
			_foreColor = pValue
			' FromOle reads the value as an OLE color, so the pen follows each assignment at once.
			' The stored enum is what the drawing overloads use to restore the pen.
			Pen.Color = ColorTranslator.FromOle(pValue)
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画色
	'戻地：－
	'書式：FillColor
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property FillColor() As Vb6Enum_MODULE.Vb6Color
		Get
			FillColor = _fillColor
		End Get
		Set(ByVal pValue As Vb6Enum_MODULE.Vb6Color)
			_fillColor = pValue
			' Keeps the brush in step the same way; the fill code restores the brush from this
			' value after borrowing it.
			Brush.Color = ColorTranslator.FromOle(pValue)
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画色
	'戻地：－
	'書式：FillStyle
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property FillStyle() As Vb6Enum_MODULE.Vb6FillStyle
		Get
			'---戻り値の設定
			FillStyle = _fillStyle
		End Get
		Set(ByVal value As Vb6Enum_MODULE.Vb6FillStyle)
			_fillStyle = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：X位置
	'戻地：－
	'書式：CurrentX
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property CurrentX() As Single
		Get
			' Twips are converted directly because ScaleX has no twips target. Pixels come back
			' unchanged, and millimeter and user modes go through ScaleX.
			If ScaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbTwips Then
				CurrentX = Compatibility.VB6.PixelsToTwipsX(_currentX)
			Else
				CurrentX = ScaleX(_currentX, Vb6Enum_MODULE.Vb6ScaleMode.VbPixels, ScaleMode)
			End If
		End Get
		Set(ByVal pValue As Single)
			' ToPixelsX applies the full matrix, translation included, in the user scale, so the
			' stored value is a device position.
			_currentX = ToPixelsX(pValue, ScaleMode)
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：y位置
	'戻地：－
	'書式：CurrentY
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property CurrentY() As Single
		Get
			If ScaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbTwips Then
				CurrentY = Compatibility.VB6.PixelsToTwipsY(_currentY)
			Else
				CurrentY = ScaleY(_currentY, Vb6Enum_MODULE.Vb6ScaleMode.VbPixels, ScaleMode)
			End If
		End Get
		Set(ByVal pValue As Single)
			_currentY = ToPixelsY(pValue, ScaleMode)
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ライン幅
	'戻地：－
	'書式：WidthDrawW
	'引数：(me)  ： (I)       径
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property DrawWidth() As Integer
		Get
			'---戻り値の設定
			DrawWidth = _drawWidth
		End Get
		Set(ByVal value As Integer)
			_drawWidth = value
			' Pen width follows DrawWidth directly; PSet reads DrawWidth separately to size its
			' dot.
			Pen.Width = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：描画モード
	'戻地：－
	'書式：DrawMode
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property DrawMode() As Vb6Enum_MODULE.Vb6DrawMode
		Get
			'---戻り値の設定
			DrawMode = _drawMode
		End Get
		Set(ByVal value As Vb6Enum_MODULE.Vb6DrawMode)
			_drawMode = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：線の種類 
	'戻地：－
	'書式：DrawStyle
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property DrawStyle() As Vb6Enum_MODULE.Vb6DrawStyle
		Get
			'---戻り値の設定
			DrawStyle = _drawStyle
		End Get
		Set(ByVal value As Vb6Enum_MODULE.Vb6DrawStyle)
			_drawStyle = value
			' The cast carries the numeric value across unchanged, so each Vb6DrawStyle value must
			' line up with the DashStyle member of the same number.
			Pen.DashStyle = CType(value, Drawing2D.DashStyle)
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：フォント名
	'戻地：－
	'書式：FontName
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property FontName() As String
		Get
			'---戻り値の設定
			FontName = _fontName
		End Get
		Set(ByVal value As String)
			_fontName = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：フォントサイズ
	'戻地：－
	'書式：FontSize
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property FontSize() As Single
		Get
			'---戻り値の設定
			FontSize = _fontSize
		End Get
		Set(ByVal value As Single)
			_fontSize = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：フォント透過
	'戻地：－
	'書式：FontTransparent 
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property FontTransparent() As Boolean
		Get
			FontTransparent = _fontTransparent
		End Get
		Set(ByVal value As Boolean)
			_fontTransparent = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：スケールサイズ
	'戻地：－
	'書式：ScaleMode
	'引数：(me)  ： (I)
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Property ScaleMode() As Vb6Enum_MODULE.Vb6ScaleMode
		Get
			'---戻り値の設定
			ScaleMode = _scaleMode
		End Get
		Set(ByVal value As Vb6Enum_MODULE.Vb6ScaleMode)
			' Any mode other than VbUser replaces whatever transform Scale installed with the
			' identity, so MyGraphics must be assigned before such a mode is set. VbUser leaves
			' the current transform in place.
			If value <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
				MyGraphics.Transform = New System.Drawing.Drawing2D.Matrix
			End If
			_scaleMode = value
		End Set
	End Property

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：デバイスコンテキストハンドルの取得
	'戻地：－
	'書式：GetHdc()
	'引数：(me)     ：(I)　 ： デバイスコンテキストのハンドル
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Function GetHdc() As IntPtr
		'---戻り値の設定
		GetHdc = DrawGraphics.GetHdc
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：デバイスコンテキストハンドルの解放
	'戻地：－
	'書式：ReleaseHdc(pHdc)
	'引数：(me)     ：(I)　 ： デバイスコンテキストのハンドル
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Sub ReleaseHdc(ByVal hdc As IntPtr)
		' GetHdc and ReleaseHdc must be paired on the same Graphics; GDI+ drawing on that Graphics
		' is not allowed between the two calls.
		DrawGraphics.ReleaseHdc(hdc)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：単一の点の色を設定します
	'戻地：－
	'書式：Pset(x0, y0, color)
	'引数：(Me)       ：(I)　 ： オブジェクト
	'      (Optional) ：(O)　 ： スタートポイント　水平座標
	'      (Optional) ：(O)　 ： スタートポイント　垂直座標
	'      (Optional) ：(I)　 ： 色
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
		' Plots a dot at (x0, y0), given in scale units, with the given OLE color. DrawWidth 1
		' gives a 1x1 ellipse outline; other widths give an ellipse of diameter DrawWidth centered
		' on the point, filled with the same color unless FillStyle is transparent.
		Dim halfW As Single
		Dim myPoints(0) As System.Drawing.PointF

		'---ピクセル変換
		myPoints(0) = New System.Drawing.PointF(x0, y0)
		ToPixelsPoints(myPoints)

		'---描画
		x0 = myPoints(0).X
		y0 = myPoints(0).Y
		Pen.Color = ColorTranslator.FromOle(color)
		If DrawWidth = 1 Then
			DrawGraphics.DrawEllipse(Pen, x0, y0, 1, 1)
		Else
			' halfW holds the full diameter and is halved only for the offset. For DrawWidth 4 at
			' pixel (10, 10), the box is at (8, 8) with size 4 by 4; with the initial DrawWidth of
			' 0 the box has zero size.
			halfW = DrawWidth
			DrawGraphics.DrawEllipse(Pen, x0 - halfW / 2, y0 - halfW / 2, halfW, halfW)
			If FillStyle <> Vb6FillStyle.VbFSTransparent Then
				' The brush is borrowed for the dot color, then set back to FillColor so later
				' fills are unaffected.
				Brush.Color = Pen.Color
				DrawGraphics.FillEllipse(Brush, x0 - halfW / 2, y0 - halfW / 2, halfW, halfW)
				Brush.Color = ColorTranslator.FromOle(FillColor)
			End If

		End If
		' The position is stored as the converted pixel values, which is the form the private
		' fields hold.
		_currentX = x0
		_currentY = y0

		'---色を戻す
		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub
	Public Sub PSet(ByVal x0 As Single, ByVal y0 As Single)
		PSet(x0, y0, CInt(ForeColor))
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ラインを描画します
	'戻地：－
	'書式：Line(x1,y1,x2,y2)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
		' Core routine that the non-box Line overloads and Polyline end in. Both endpoints go
		' through ToPixelsPoints together, the segment is drawn with the current pen, and the end
		' point becomes the new drawing position.
		Dim myPoint(1) As PointF

		'---ピクセル変換
		myPoint(0) = New PointF(x1, y1)
		myPoint(1) = New PointF(x2, y2)
		ToPixelsPoints(myPoint)
		x1 = myPoint(0).X
		y1 = myPoint(0).Y
		x2 = myPoint(1).X
		y2 = myPoint(1).Y

		DrawGraphics.DrawLine(Pen, x1, y1, x2, y2)
		_currentX = x2
		_currentY = y2
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ラインを描画します
	'戻地：－
	'書式：Line(x2,y2,color)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Line(ByVal x2 As Single, ByVal y2 As Single, ByVal color As Integer)

		'---ラインの表示
		Pen.Color = ColorTranslator.FromOle(color)
		' CurrentX and CurrentY return scale units, so the start point is converted back to pixels
		' inside the core Line, just like the end point. The line therefore continues from where
		' the previous drawing ended.
		Line(CurrentX, CurrentY, x2, y2)
		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ラインを描画します
	'戻地：－
	'書式：Line((relativeS, )(x1,y1)-(relativeE, )(x2,y2), [Color], [B][BF])
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Line(ByVal relativeS As Boolean,
					ByVal x1 As Integer, ByVal y1 As Integer,
					ByVal relativeE As Boolean, ByVal x2 As Integer, ByVal y2 As Integer,
					ByVal color As Integer, Optional ByVal box As Boolean = False, Optional ByVal fill As Boolean = False)

		'---ラインの表示
		Pen.Color = ColorTranslator.FromOle(color)

		' Integer coordinates are widened to Single before offsets are added. A relative start is
		' added to the current position, and a relative end is added to the resolved start: with
		' CurrentX 100, x1 10 and x2 20, both relative, the start is 110 and the end 130.
		Dim sx1 As Single = x1
		Dim sy1 As Single = y1
		If relativeS = True Then
			sx1 = sx1 + CurrentX
			sy1 = sy1 + CurrentY
		End If
		Dim sx2 As Single = x2
		Dim sy2 As Single = y2
		If relativeE = True Then
			sx2 = sx2 + sx1
			sy2 = sy2 + sy1
		End If

		' The box goes through the protected Rectangle. When filled, the interior uses the brush
		' as it stands, which holds FillColor, while the outline uses the given color.
		If box = True Then
			If fill = True Then
				Rectangle(sx1, sy1, sx2, sy2, True)
			Else
				Rectangle(sx1, sy1, sx2, sy2, False)
			End If
		Else
			Line(sx1, sy1, sx2, sy2)
		End If

		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ラインを描画します
	'戻地：－
	'書式：Line(x1,y1,x2,y2,[Color], ^[B][BF])
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single,
								ByVal color As Integer, Optional ByRef str As String = "")

		'---ラインの表示
		Pen.Color = ColorTranslator.FromOle(color)

		' An empty or missing str draws a plain line. Only text comparing equal to "B" or "BF"
		' selects a box; any other text draws nothing, but the pen is still restored.
		If String.IsNullOrEmpty(str) Then
			Line(x1, y1, x2, y2)
		ElseIf str.CompareTo("B") = 0 Then
			' B fills only when FillStyle is not transparent, and then with FillColor.
			If FillStyle <> Vb6FillStyle.VbFSTransparent Then
				Rectangle(x1, y1, x2, y2, True)
			Else
				Rectangle(x1, y1, x2, y2, False)
			End If
		ElseIf str.CompareTo("BF") = 0 Then
			' BF fills with the line color by borrowing the brush, then puts FillColor back.
			Brush.Color = Pen.Color
			Rectangle(x1, y1, x2, y2, True)
			Brush.Color = ColorTranslator.FromOle(FillColor)
		End If

		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：長方形を描画します
	'戻地：－
	'書式：Rectangle(x1,y1,x2,y2,)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Overridable Sub Rectangle(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal fill As Boolean)
		' Draws an axis-aligned box between two corners given in scale units, filling first so the
		' outline lands on top. ToPixelsRectangle orders the corners only outside pixel mode, so
		' in pixel mode w and h keep the sign given by the caller's order.
		Dim w As Single
		Dim h As Single
		Dim myPoints(1) As System.Drawing.PointF

		'---ピクセル変換
		myPoints(0) = New System.Drawing.PointF(x1, y1)
		myPoints(1) = New System.Drawing.PointF(x2, y2)
		ToPixelsRectangle(myPoints)
		x1 = myPoints(0).X
		y1 = myPoints(0).Y
		x2 = myPoints(1).X
		y2 = myPoints(1).Y

		w = x2 - x1
		h = y2 - y1

		' With no usable Graphics the box is skipped, but the position still moves to the second
		' corner so following relative draws stay consistent.
		If DrawGraphics Is Nothing = True Then
			'---位置を設定して処理しない
			_currentX = x2
			_currentY = y2
			Exit Sub
		End If

		'---四角を書く
		If fill = True Then
			DrawGraphics.FillRectangle(Brush, x1, y1, w, h)
		End If
		DrawGraphics.DrawRectangle(Pen, x1, y1, w, h)
		' After ordering, the second corner has the larger x and y, so the position ends there in
		' pixels.
		_currentX = x2
		_currentY = y2
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：長方形を描画します
	'戻地：－
	'書式：Rectangle(x1,y1,x2,y2,)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Rectangle(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
		' Public entry that orders the corners before delegating, so callers may pass them in any
		' order; bottom holds the smaller y and top the larger. FillStyle decides whether the
		' interior is filled with FillColor.
		Dim tmp As Single
		Dim top As Single
		Dim left As Single
		Dim right As Single
		Dim bottom As Single

		'---ボックスは点1が左上とは限らない
		If x1 < x2 Then
			left = x1
			right = x2
		Else
			left = x2
			right = x1
		End If

		If y1 < y2 Then
			bottom = y1
			top = y2
		Else
			bottom = y2
			top = y1
		End If

		If Me.FillStyle <> Vb6FillStyle.VbFSTransparent Then
			'---背景色を設定
			Rectangle(left, bottom, right, top, True)
		Else
			'---背景色を設定
			Rectangle(left, bottom, right, top, False)
		End If
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：Arc用の長方形の座標値を取得します
	'戻地：Arc用の長方形の座標値
	'書式：Rectangle GetArcRectangle(x0, y0, r)
	'引数：(get)(Optional) ：(I)　 ： 円中心　水平座標
	'      (get)(Optional) ：(I)　 ： 円中心　垂直座標
	'      (get)(Optional) ：(I)　 ： 円の半径
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Private Function GetArcRectangle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double) As System.Drawing.Rectangle
		' Builds the bounding square of a circle. The center goes through ToPixelsPoints and the
		' radius through ToPixelsRadius, which uses only the horizontal scale, so width and height
		' are equal.
		Dim ptOri As New System.Drawing.PointF(x0, y0)
		Dim minX As Single, minY As Single
		Dim myPoint() As System.Drawing.PointF = {ptOri}

		'---ピクセル変換
		ToPixelsPoints(myPoint)
		r = ToPixelsRadius(r)
		' The corner is computed before r is clamped. Example: center (50, 40) with a pixel radius
		' of 10 gives X 40, Y 30, and width and height 20; a radius of 0.3 is raised to 1 for the
		' size, giving 2 by 2.
		minX = myPoint(0).X - r
		minY = myPoint(0).Y - r

		'---抽出
		GetArcRectangle.X = CInt(minX)
		' CInt rounds to the nearest integer with ties going to even, so 10.5 gives 10 and 11.5
		' gives 12.
		GetArcRectangle.Y = CInt(minY)
		If r < 1 Then
			r = 1
		End If
		GetArcRectangle.Width = CInt(r * 2)
		GetArcRectangle.Height = CInt(r * 2)
	End Function

	''' <summary>
	''' Corner form used by Arc. The corners are converted by ToPixelsRectangle, which also orders
	''' them outside pixel mode, and each side is kept at least 1 pixel: a pixel width of 0.4 gives
	''' CInt 0, raised to 1.
	''' </summary>
	Private Function GetArcRectangle(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As System.Drawing.Rectangle
		Dim pt1 As New System.Drawing.PointF(x1, y1)
		Dim pt2 As New System.Drawing.PointF(x2, y2)
		Dim myPoint() As System.Drawing.PointF = {pt1, pt2}

		'---ピクセル変換
		ToPixelsRectangle(myPoint)
		x1 = myPoint(0).X
		y1 = myPoint(0).Y
		x2 = myPoint(1).X
		y2 = myPoint(1).Y

		'---抽出
		GetArcRectangle.X = CInt(x1)
		GetArcRectangle.Y = CInt(y1)
		GetArcRectangle.Width = CInt(x2 - x1)
		If GetArcRectangle.Width < 1 Then
			GetArcRectangle.Width = 1
		End If
		GetArcRectangle.Height = CInt(y2 - y1)
		If GetArcRectangle.Height < 1 Then
			GetArcRectangle.Height = 1
		End If
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：円のピクセル変換、円を描画します
	'戻地：－
	'書式：Arc(r, x0, y0)
	'引数：(get)(Optional) ：(I)　 ： 円中心　水平座標
	'      (get)(Optional) ：(I)　 ： 円中心　垂直座標
	'      (get)(Optional) ：(I)　 ： 円の半径
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Protected Overridable Sub ArcByRectangle(ByRef myRectangle As System.Drawing.Rectangle, Optional ByRef t1 As Single = 0, Optional ByRef t2 As Single = 0)

		'---円を描画
		If t1 <> t2 Then
			' Different t1 and t2 draw only an arc; equal values, including the defaults, draw the
			' whole ellipse. The results of UnitUtility.ToDegree go to DrawArc, which takes
			' degrees measured clockwise because the y axis points down.
			Dim d1 As Single
			Dim d2 As Single
			Dim dd As Single

			'---角度を設定
			d1 = UnitUtility.ToDegree(t1)
			d2 = UnitUtility.ToDegree(t2)

			'---角度を設定
			dd = d2 - d1
			' The sweep is made positive by wrapping once, so the arc runs from t1 to t2
			' counterclockwise: d1 300 and d2 30 give dd -270, which wraps to 90.
			If dd < 0 Then
				dd = dd + 360.0#
			End If
			' Mirroring the start angle and negating the sweep fit the counterclockwise angles to
			' the clockwise convention of GDI+. For example, d1 30 and d2 120 become start 330
			' with sweep -90, which runs on screen from 30 up to 120.
			d1 = 360.0# - d1
			DrawGraphics.DrawArc(Pen, myRectangle, d1, -dd)
		Else
			DrawGraphics.DrawEllipse(Pen, myRectangle)
			' Only full ellipses are filled. The fill borrows the brush for the pen color and then
			' restores FillColor.
			If FillStyle <> Vb6FillStyle.VbFSTransparent Then
				Brush.Color = Pen.Color
				DrawGraphics.FillEllipse(Brush, myRectangle)
				Brush.Color = ColorTranslator.FromOle(FillColor)
			End If
		End If

		'---描画場所保持
		_currentX = myRectangle.X + myRectangle.Width / 2.0#
		' The drawing position moves to the box center in pixels, for arcs as well as full
		' ellipses.
		_currentY = myRectangle.Y + myRectangle.Height / 2.0#
	End Sub

	''' <summary>
	''' Takes the bounding-box corners rather than a center and radius; ArcByRectangle leaves the
	''' ByRef angles unchanged.
	''' </summary>
	Public Sub Arc(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, Optional ByRef t1 As Single = 0, Optional ByRef t2 As Single = 0)
		Dim myRectangle As System.Drawing.Rectangle

		'---円を描画
		myRectangle = GetArcRectangle(x1, y1, x2, y2)
		ArcByRectangle(myRectangle, t1, t2)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：円を描画します
	'戻地：－
	'書式：Circle(x0, y0, r)
	'引数：(get)(Optional) ：(I)　 ： 円中心　水平座標
	'      (get)(Optional) ：(I)　 ： 円中心　垂直座標
	'      (get)(Optional) ：(I)　 ： 円の半径
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double)
		Dim myRectangle As System.Drawing.Rectangle

		'---円を描画
		myRectangle = GetArcRectangle(x0, y0, r)
		' No angles are passed, so the defaults of 0 and 0 draw a full circle.
		ArcByRectangle(myRectangle)
	End Sub

	''' <summary>
	''' The Double angles are converted to the ByRef Single parameters of ArcByRectangle under
	''' Option Strict Off. The color applies only to this call, and the pen is then restored to
	''' ForeColor.
	''' </summary>
	Public Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double, ByVal color As Integer, ByVal t1 As Double, ByVal t2 As Double)
		Dim myRectangle As System.Drawing.Rectangle

		'---円を描画
		Pen.Color = ColorTranslator.FromOle(color)
		myRectangle = GetArcRectangle(x0, y0, r)
		ArcByRectangle(myRectangle, t1, t2)
		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	Public Sub Circle(ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer)
		Pen.Color = ColorTranslator.FromOle(color)
		' The Single arguments widen to the Double overload, which draws a full circle in the
		' borrowed pen color.
		Circle(x0, y0, r)
		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：連続したラインを定義するポイント配列を描画します
	'戻地：－
	'書式：Polyline(ByRef points() As Point, ByVal num As Integer)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Polyline(ByRef points() As System.Drawing.Point, ByVal num As Short)
		Dim i As Integer

		' num counts the points to join and gives num - 1 segments through Line, so a num of 0 or
		' 1 draws nothing. The array must hold at least num entries, and the position ends at the
		' last point.
		For i = 1 To num - 1
			Line(points(i - 1).X, points(i - 1).Y, points(i).X, points(i).Y)
		Next
	End Sub
	Public Sub Polyline(ByRef points() As System.Drawing.PointF, ByVal num As Short)
		Dim i As Integer

		For i = 1 To num - 1
			Line(points(i - 1).X, points(i - 1).Y, points(i).X, points(i).Y)
		Next
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：文字列を出力します
	'戻地：－
	'書式：Print([str], [x0], [y0])
	'引数：(get)(Optional) ：(I)　 ： 文字列
	'      (get)(Optional) ：(I)　 ： 開始座標　水平座標
	'      (get)(Optional) ：(I)　 ： 開始座標　垂直座標
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Sub Print(ByRef str As String, ByRef font As System.Drawing.Font, ByVal x0 As Single, ByVal y0 As Single)
		' Draws text at a point given in scale units, using the brush set to the current pen
		' color, then restores FillColor. The drawing position is not moved.
		Dim myPoint(0) As PointF

		'---ピクセル変換
		myPoint(0) = New PointF(x0, y0)
		ToPixelsPoints(myPoint)
		x0 = myPoint(0).X
		y0 = myPoint(0).Y

		'---出力
		Brush.Color = Pen.Color
		DrawGraphics.DrawString(str, font, Brush, x0, y0)
		Brush.Color = ColorTranslator.FromOle(FillColor)
	End Sub
	''' <summary>
	''' Layout-box variant. Because the coordinates are ByRef, the caller's four variables hold
	''' pixel values after the call. The corners are not ordered, so x1 and y1 must lie right of and
	''' below x0 and y0 for a box of positive size.
	''' </summary>
	Public Overridable Sub Print(ByRef str As String, ByRef font As System.Drawing.Font,
									ByRef x0 As Single, ByRef y0 As Single,
									ByRef x1 As Single, ByRef y1 As Single)
		Dim myPoint(1) As PointF

		'---ピクセル変換
		myPoint(0) = New PointF(x0, y0)
		myPoint(1) = New PointF(x1, y1)
		ToPixelsPoints(myPoint)
		x0 = myPoint(0).X
		y0 = myPoint(0).Y
		x1 = myPoint(1).X
		y1 = myPoint(1).Y

		'---出力
		Brush.Color = Pen.Color
		DrawGraphics.DrawString(str, font, Brush, New Drawing.RectangleF(x0, y0, x1 - x0, y1 - y0))
		Brush.Color = ColorTranslator.FromOle(FillColor)
	End Sub
	''' <summary>
	''' Joins the two strings and prints them as one at the current position.
	''' </summary>
	Public Sub Print(ByRef str1 As String, ByRef str2 As String)
		Print(str1 & str2)
	End Sub
	Public Sub Print(ByRef str As String)
		' A new font is built from FontName and FontSize on each call, in points as the
		' two-argument Font constructor uses, and disposed after drawing.
		Dim font As New System.Drawing.Font(FontName, FontSize)

		' CurrentX and CurrentY return scale units, which the four-argument Print converts back to
		' pixels.
		Print(str, font, CurrentX, CurrentY)
		font.Dispose()
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：文字列を出力します
	'戻地：－
	'書式：Print([str], [x0], [y0])
	'引数：(get)(Optional) ：(I)　 ： 文字列
	'      (get)(Optional) ：(I)　 ： 開始座標　水平座標
	'      (get)(Optional) ：(I)　 ： 開始座標　垂直座標
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Write(ByRef str As String)
		Print(str)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：任意のピクセルの色を返します
	'戻地：－
	'書式：Pset(x0, y0, color)
	'引数：(Me)       ：(I)　 ： オブジェクト
	'      (Optional) ：(O)　 ： スタートポイント　水平座標
	'      (Optional) ：(O)　 ： スタートポイント　垂直座標
	'      (Optional) ：(I)　 ： 色
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Overridable Sub SetPixelV(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
		' Plots a single 1x1 ellipse outline in the given color regardless of DrawWidth and
		' FillStyle, moves the drawing position there, and restores the pen.
		Dim myPoint(0) As System.Drawing.PointF

		'---ピクセル変換
		myPoint(0) = New System.Drawing.PointF(x0, y0)
		ToPixelsPoints(myPoint)

		'---描画
		x0 = myPoint(0).X
		y0 = myPoint(0).Y
		Pen.Color = ColorTranslator.FromOle(color)
		Brush.Color = Pen.Color
		DrawGraphics.DrawEllipse(Pen, x0, y0, 1, 1)
		Brush.Color = ColorTranslator.FromOle(FillColor)
		_currentX = x0
		_currentY = y0

		'---色を戻す
		Pen.Color = ColorTranslator.FromOle(ForeColor)
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：文字列の幅を返します
	'戻地：－
	'書式：TextWidth(str)
	'引数：(get)(Optional) ：(I)　 ： 文字列
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Function TextWidth(ByRef str As String) As Single
		' Measures with MyGraphics directly rather than DrawGraphics, so measuring works even when
		' the clip is empty, but MyGraphics must be assigned.
		Dim myFont As New System.Drawing.Font(FontName, FontSize)
		Dim f As Single
		Dim inv As System.Drawing.Drawing2D.Matrix

		'---文字列の幅を求める
		Dim size As SizeF = MyGraphics.MeasureString(str, myFont)
		myFont.Dispose()
		f = size.Width

		' Outside the user scale the pixel width goes through ScaleX, so only pixel and millimeter
		' modes return here without throwing.
		If ScaleMode <> Vb6ScaleMode.VbUser Then
			'---ピクセル単位でそのまま処理
			Return ScaleX(f, Vb6ScaleMode.VbPixels, ScaleMode)
		End If

		'---ワールド単位に変換
		inv = ToPixelMatrix.Clone
		' A width is a distance, so the inverse matrix is applied with TransformVectors, which
		' ignores translation. With a user scale of 2 pixels per unit, a 40-pixel string measures
		' 20 units.
		inv.Invert()
		Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(f, 0)}
		inv.TransformVectors(myPoints)

		'---幅を抽出する
		Return myPoints(0).X
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：文字列の高さを返します
	'戻地：－
	'書式：TextHeight(str)
	'引数：(get)(Optional) ：(I)　 ： 文字列
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Function TextHeight(ByRef str As String) As Single
		' Mirrors TextWidth on the vertical axis, using the y component of the inverse matrix.
		Dim myFont As New System.Drawing.Font(FontName, FontSize)
		Dim f As Single
		Dim inv As System.Drawing.Drawing2D.Matrix

		'---文字列の高さを求める
		Dim size As SizeF = MyGraphics.MeasureString(str, myFont)
		myFont.Dispose()
		f = size.Height

		If ScaleMode <> Vb6ScaleMode.VbUser Then
			'---ピクセル単位でそのまま処理
			Return ScaleY(f, Vb6ScaleMode.VbPixels, ScaleMode)
		End If

		'---ワールド単位に変換
		inv = ToPixelMatrix.Clone
		inv.Invert()
		Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(0, f)}
		inv.TransformVectors(myPoints)

		'---高さを抽出する
		Return myPoints(0).Y
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ピクセル単位に変換します
	'戻地：－
	'書式：ToPixels(pX, pY)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Private Function ToPixelsX(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double

		'---スケール単位に変換
		If scaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
			' Converts one x value to pixels. Pixel mode returns it unchanged, named units go
			' through Compatibility.VB6 (the enum cast relies on both enums sharing numbers), and
			' the user scale goes through ToPixelMatrix.
			Return value
		ElseIf scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
			Return Compatibility.VB6.ToPixelsX(value, CType(scaleMode, Compatibility.VB6.ScaleMode))
		Else
			' The point form keeps the matrix translation, so the result is a position, not a
			' length. The zero y adds nothing as long as the matrix has no rotation or shear, as
			' with the one Scale builds.
			Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(CType(value, Single), 0)}
			ToPixelMatrix.TransformPoints(myPoints)
			Return myPoints(0).X
		End If
	End Function

	''' <summary>
	''' Vertical counterpart of ToPixelsX, with the same three cases.
	''' </summary>
	Private Function ToPixelsY(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double

		'---スケール単位に変換
		If scaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
			Return value
		ElseIf scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
			Return Compatibility.VB6.ToPixelsY(value, CType(scaleMode, Compatibility.VB6.ScaleMode))
		Else
			Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(0, CType(value, Single))}
			ToPixelMatrix.TransformPoints(myPoints)
			Return myPoints(0).Y
		End If
	End Function

	''' <summary>
	''' Pixel input is first turned into twips and converted from VbTwips; every other mode is
	''' handed to UnitUtility.ToMillimeters as it is.
	''' </summary>
	Private Function ToMillmetersX(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double
		If scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
			Return UnitUtility.ToMillimeters(value, scaleMode)
		Else
			Return UnitUtility.ToMillimeters(Compatibility.VB6.PixelsToTwipsX(value), Vb6Enum_MODULE.Vb6ScaleMode.VbTwips)
		End If
	End Function

	Private Function ToMillmetersY(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double
		If scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
			Return UnitUtility.ToMillimeters(value, scaleMode)
		Else
			Return UnitUtility.ToMillimeters(Compatibility.VB6.PixelsToTwipsY(value), Vb6Enum_MODULE.Vb6ScaleMode.VbTwips)
		End If
	End Function

	''' <summary>
	''' Pixel input goes through an inverted clone of the matrix as a point, so the translation is
	''' undone; user input returns unchanged, and any other source mode throws. Cloning keeps
	''' ToPixelMatrix itself uninverted.
	''' </summary>
	Private Function ToUsersX(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double
		If scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
			If scaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
				Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(CType(value, Single), 0)}
				Dim inv As System.Drawing.Drawing2D.Matrix = ToPixelMatrix.Clone
				inv.Invert()
				inv.TransformPoints(myPoints)
				Return myPoints(0).X
			Else
				Throw New Exception("ToUsersX:Illegal Parameter(scaleMode).")
			End If
		Else
			Return value
		End If
	End Function

	''' <summary>
	''' Vertical counterpart of ToUsersX, with the same rules.
	''' </summary>
	Private Function ToUsersY(ByVal value As Double, ByVal scaleMode As Vb6Enum_MODULE.Vb6ScaleMode) As Double
		If scaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
			If scaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
				Dim myPoints() As System.Drawing.PointF = {New System.Drawing.PointF(0, CType(value, Single))}
				Dim inv As System.Drawing.Drawing2D.Matrix = ToPixelMatrix.Clone
				inv.Invert()
				inv.TransformPoints(myPoints)
				Return myPoints(0).Y
			Else
				Throw New Exception("ToUsersX:Illegal Parameter(scaleMode).")
			End If
		Else
			Return value
		End If
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：ピクセル単位に変換します
	'戻地：－
	'書式：ToPixels(pX, pY)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub ToPixelsPoints(ByRef myPoints() As System.Drawing.PointF)
		' Converts the array in place. The user scale applies the whole matrix at once, named
		' units convert each coordinate separately, and pixel mode leaves the points untouched.
		If ScaleMode = Vb6ScaleMode.VbUser Then
			'---変換
			ToPixelMatrix.TransformPoints(myPoints)
		ElseIf ScaleMode <> Vb6ScaleMode.VbPixels Then
			Dim i As Integer
			'---変換
			For i = 0 To myPoints.GetLength(0) - 1
				myPoints(i).X = ToPixelsX(myPoints(i).X, ScaleMode)
				myPoints(i).Y = ToPixelsY(myPoints(i).Y, ScaleMode)
			Next
		End If
	End Sub

	''' <summary>
	''' Converts two corners, then swaps coordinates so the first corner holds the smaller x and y.
	''' A user scale with a flipped axis, such as Scale(0, 100, 100, 0), would otherwise give a
	''' negative height. In pixel mode the points stay exactly as given.
	''' </summary>
	Public Sub ToPixelsRectangle(ByRef myPoints() As System.Drawing.PointF)
		If ScaleMode <> Vb6ScaleMode.VbPixels Then
			ToPixelsPoints(myPoints)
			If myPoints(1).X < myPoints(0).X Then
				Dim tmp As Single
				tmp = myPoints(0).X
				myPoints(0).X = myPoints(1).X
				myPoints(1).X = tmp
			End If
			If myPoints(1).Y < myPoints(0).Y Then
				Dim tmp As Single
				tmp = myPoints(0).Y
				myPoints(0).Y = myPoints(1).Y
				myPoints(1).Y = tmp
			End If
		End If
	End Sub

	''' <summary>
	''' Converts a length, not a position. In user mode TransformVectors skips the translation and
	''' only the x scale is used; otherwise ScaleX converts to pixels from the current ScaleMode.
	''' </summary>
	Public Function ToPixelsRadius(ByVal radius As Single) As Single
		Dim i As Integer

		'---変換
		If ScaleMode <> Vb6ScaleMode.VbUser Then
			Return ScaleX(radius, ScaleMode, Vb6ScaleMode.VbPixels)
		Else
			Dim myPoints() As PointF = {New PointF(radius, 0.0)}
			ToPixelMatrix.TransformVectors(myPoints)
			Return myPoints(0).X
		End If
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：スケールの設定をします
	'戻地：－
	'書式：Scale(x1, y1, x2, y2, scale)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Sub Scale(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, Optional ByVal MyScaleMode As Vb6ScaleMode = Vb6ScaleMode.VbUser)
		' Sets up a user coordinate system that maps (x1, y1) to the origin and (x2, y2) to about
		' (Width, Height). The matrix is reset first, so the early exits leave ToPixelMatrix as
		' the identity.
		Dim i As Integer
		Dim oldScaleMode As Vb6ScaleMode

		'---ビットマップを変換するためのマトリックスのクリア
		ToPixelMatrix.Reset()

		' A zero-width or zero-height range has no scale, so the call returns with the matrix
		' reset and ScaleMode unchanged.
		If x1 = x2 Or y1 = y2 Then
			Exit Sub
		End If

		Dim myX1 As Single = x1
		Dim myY1 As Single = y1
		Dim myX2 As Single = x2
		Dim myY2 As Single = y2

		'---現在の座標系
		Dim dx As Single
		Dim dy As Single
		dx = Math.Abs(myX2 - myX1)
		dy = Math.Abs(myY2 - myY1)

		' Math.Abs is used, so a reversed range of exactly Width by Height starting at the origin
		' also counts as plain pixels.
		If dx = Width And dy = Height And myX1 = 0 And myY1 = 0 Then
			'---標準設定
			ScaleMode = Vb6ScaleMode.VbPixels
			' Setting pixel mode has already cleared the Graphics transform, and the matrix stays
			' the identity.
			Exit Sub
		End If

		Dim multX As Single
		Dim multY As Single

		' Pixel mode skips the user matrix; the Graphics transform built below is then cleared
		' again when ScaleMode is set to pixels at the end.
		If MyScaleMode <> Vb6ScaleMode.VbPixels Then
			'---倍率決定
			'---倍率を丸める
			'---書式変更などで整数に問題がふくまれるため
			multX = 1 / Width + 1
			' The multipliers enlarge the scale by one pixel's worth of the surface: with Width
			' 200, multX is 1.005.
			multY = 1 / Height + 1

			'---変換後座標に変換
			ToPixelMatrix.Translate(-myX1, -myY1, _
				 Drawing2D.MatrixOrder.Append)
			' Translate then Scale, both appended, map a user x to (x - x1) * Width / (x2 - x1) *
			' multX. On a 200 by 100 surface with Scale(0, 0, 100, 50), x 50 maps to 50 * 2 *
			' 1.005 = 100.5.
			ToPixelMatrix.Scale(Width / (x2 - myX1) * multX, Height / (y2 - myY1) * multY, _
				 Drawing2D.MatrixOrder.Append)
			' The corners are re-expressed in pixels plus half a pixel using the absolute ranges;
			' in the example above, myX1 becomes 0.5 and myX2 becomes 200.5.
			myX1 = (Width * myX1) / dx + 0.5
			myX2 = (Width * myX2) / dx + 0.5
			myY1 = (Height * myY1) / dy + 0.5
			myY2 = (Height * myY2) / dy + 0.5
		End If

		'---座標変換
		Dim myScale As New System.Drawing.Drawing2D.Matrix
		myScale.Translate(-myX1, -myY1, _
					 Drawing2D.MatrixOrder.Append)
		Dim multX2, multY2 As Single
		' In that example multX2 = 200 / (200.5 - 0.5) = 1, so the Graphics transform is just a
		' half-pixel shift.
		multX2 = Width / (myX2 - myX1)
		multY2 = Height / (myY2 - myY1)
		myScale.Scale(multX2, multY2, _
				 Drawing2D.MatrixOrder.Append)

		'---座標系の設定
		MyGraphics.Transform = myScale
		' The ScaleMode setter runs after the transform is installed, so any MyScaleMode other
		' than VbUser replaces the transform with the identity. In user mode, drawn points pass
		' through both ToPixelMatrix and MyGraphics.Transform.
		ScaleMode = MyScaleMode
	End Sub

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：スケール単位間でＸ座標の変換をします
	'戻地：－
	'書式：ScaleX(value, fromScale, toScale)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Function ScaleX(ByVal value As Single, ByVal fromScale As Vb6Enum_MODULE.Vb6ScaleMode, ByVal toScale As Vb6Enum_MODULE.Vb6ScaleMode) As Single
		' Equal modes return the value unchanged. Only millimeters, pixels and user are accepted
		' as targets; any other target throws.
		If fromScale <> toScale Then
			'---スケール変換
			'---スケーリングのテクニカルノート
			'---（内部的にミリでデータを保持しているためにミリ間Iで変更する）
			Select Case toScale
				Case Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters
					Return ToMillmetersX(value, fromScale)

				' For a pixel target the conversion uses the object's current ScaleMode, and
				' fromScale only decides whether to convert at all. The user case applies the
				' matrix as a vector, adding no translation, which suits lengths such as a radius.
				Case Vb6ScaleMode.VbPixels
					If ScaleMode <> Vb6ScaleMode.VbUser Then
						If ScaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
							Return value
						Else
							Return Compatibility.VB6.ToPixelsX(value, CType(ScaleMode, Compatibility.VB6.ScaleMode))
						End If
					Else
						Dim myPoints() As PointF = {New PointF(value, 0)}
						ToPixelMatrix.TransformVectors(myPoints)
						Return myPoints(0).X
					End If

				' A user target treats the value as a pixel position and undoes the translation
				' through ToUsersX.
				Case Vb6ScaleMode.VbUser
					Return ToUsersX(value, fromScale)

				Case Else
					Throw New Exception("ScaleX:Illegal Parameter(toScale).")
			End Select
		End If
		Return value
	End Function

	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	'機能：スケール単位間でＹ座標の変換をします
	'戻地：－
	'書式：ScaleY(value, fromScale, toScale)
	'引数：－
	'説明：－
	'－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
	Public Function ScaleY(ByVal value As Single, ByVal fromScale As Vb6Enum_MODULE.Vb6ScaleMode, ByVal toScale As Vb6Enum_MODULE.Vb6ScaleMode) As Single
		' Vertical counterpart of ScaleX with the same branches, using the y component of the
		' matrix and the Y helpers.
		If fromScale <> toScale Then
			'---スケール変換
			'---スケーリングのテクニカルノート
			'---（内部的にミリでデータを保持しているためにミリ間IBで変更する）
			Select Case toScale
				Case Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters
					Return ToMillmetersY(value, fromScale)
				Case Vb6Enum_MODULE.Vb6ScaleMode.VbPixels
					If ScaleMode <> Vb6Enum_MODULE.Vb6ScaleMode.VbUser Then
						If ScaleMode = Vb6Enum_MODULE.Vb6ScaleMode.VbPixels Then
							Return value
						Else
							Return Compatibility.VB6.ToPixelsY(value, CType(ScaleMode, Compatibility.VB6.ScaleMode))
						End If
					Else
						Dim myPoints() As PointF = {New PointF(0, value)}
						ToPixelMatrix.TransformVectors(myPoints)
						Return myPoints(0).Y
					End If
				Case Vb6Enum_MODULE.Vb6ScaleMode.VbUser
					Return ToUsersY(value, fromScale)
				Case Else
					Throw New Exception("ScaleX:Illegal Parameter(toScale).")
			End Select
		End If
		Return value
	End Function
End Class
