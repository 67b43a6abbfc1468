''' <summary>
''' Holds the state of an on-screen cursor: its position, the panel bounds it moves within, its
''' display type, a color and a text label. DisplayCursor records the position, copies the panel's
''' current MinX, MinY, MaxX and MaxY, and stores the mode. The members shown only store values and
''' draw nothing; ClearCS just raises _ClearFlag.
''' </summary>
Public Class CursorOnGraphics
    Private _hasDisplaied As Boolean
    Private _displayType As Vb6Enum_MODULE.CursorType
    Private _currentXY As PointF
    Private _minXY As PointF
    Private _maxXY As PointF
    Private _color As Integer
    Private _strXY As PointF
    Private _curStr As String = ""
    Private _ClearCurStr As String = ""
    Private _ClearFlag As Boolean = False
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub InitializeComponent()
        _color = &HFFFFFF
        _currentXY = New PointF
        _displayType = Vb6Enum_MODULE.CursorType.Cross
        _hasDisplaied = False
        _maxXY = New PointF
        _minXY = New PointF

    End Sub
    Public Property HasDisplaied() As Boolean
        Get
            Return _hasDisplaied
        End Get
        Set(ByVal Value As Boolean)
            _hasDisplaied = Value
        End Set
    End Property
    Public Property DisplayType() As Vb6Enum_MODULE.CursorType
        Get
            Return _displayType
        End Get
        Set(ByVal Value As Vb6Enum_MODULE.CursorType)
            _displayType = Value
        End Set
    End Property
    Public Sub SetCurrentXY(ByVal x As Single, ByVal y As Single)
        _currentXY.X = x
        _currentXY.Y = y


    End Sub
    Public Sub SetMinMax(ByVal minx As Single, ByVal miny As Single, ByVal maxx As Single, ByVal maxy As Single)
        _minXY.X = minx
        _minXY.Y = miny
        _maxXY.X = maxx
        _maxXY.Y = maxy


    End Sub
    Public Sub CursorString(ByVal str As String)
        _curStr = str
    End Sub
    Public Sub ClearCS()
        ' VB string equality treats Nothing and an empty string as equal, so when both labels are
        ' empty the flag is left unchanged.
        If _curStr = vbNullString And _ClearCurStr = vbNullString Then Exit Sub
        _ClearFlag = True
    End Sub
    Public Sub DisplayCursor(ByRef myPanel As HasTfdataGraphics, ByVal x As Double, ByVal y As Double, ByVal mode As Vb6Enum_MODULE.CursorType, ByVal color As Integer)
        Me.SetCurrentXY(x, y)
        Me.SetMinMax(myPanel.MinX, myPanel.MinY, myPanel.MaxX, myPanel.MaxY)
        Me.DisplayType = mode
    End Sub
End Class
