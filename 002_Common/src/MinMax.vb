''' <summary>
''' Stores an axis-aligned bounding box as four Single values, which are 0 until set by a
''' constructor, SetMinMax or the properties. ChkMinMax grows the box so that it contains each point
''' passed in. Because the defaults are 0, a box made with New() always keeps the origin: checking
''' (5, 3) leaves X_MIN at 0 and raises X_MAX to 5, so seed it with SetMinMax(x, y, x, y) from the
''' first point to cover only the checked points. GetPoints returns the min corner then the max
''' corner. Clone copies the fields through the protected constructor. IsEquals compares the four
''' values exactly and throws NullReferenceException when other is Nothing.
''' </summary>
Public Class MinMax
    Implements ICloneable

    Private _X_MIN As Single = 0
    Public Property X_MIN() As Single
        Get
            Return _X_MIN
        End Get
        Set(ByVal Value As Single)
            _X_MIN = Value
        End Set
    End Property

    Private _Y_MIN As Single = 0
    Public Property Y_MIN() As Single
        Get
            Return _Y_MIN
        End Get
        Set(ByVal Value As Single)
            _Y_MIN = Value
        End Set
    End Property

    Private _X_MAX As Single = 0
    Public Property X_MAX() As Single
        Get
            Return _X_MAX
        End Get
        Set(ByVal Value As Single)
            _X_MAX = Value
        End Set
    End Property

    Private _Y_MAX As Single = 0
    Public Property Y_MAX() As Single
        Get
            Return _Y_MAX
        End Get
        Set(ByVal Value As Single)
            _Y_MAX = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetPoints() As PointF()
        Dim pt(1) As PointF
        pt(0).X = _X_MIN
        pt(0).Y = _Y_MIN
        pt(1).X = _X_MAX
        pt(1).Y = _Y_MAX

        Return pt
    End Function

    Public Sub New(ByRef myMinXY As PointF, ByRef myMaxXY As PointF)
        MyBase.New()
        _X_MIN = myMinXY.X
        _Y_MIN = myMinXY.Y
        _X_MAX = myMaxXY.X
        _Y_MAX = myMaxXY.Y
    End Sub

    Protected Sub New(ByRef myObject As MinMax)
        _X_MIN = myObject._X_MIN
        _Y_MIN = myObject._Y_MIN
        _X_MAX = myObject._X_MAX
        _Y_MAX = myObject._Y_MAX
    End Sub

    Public Sub SetMinMax(ByVal myMinx As Single, ByVal myMiny As Single, ByVal myMaxx As Single, _
                            ByVal myMaxy As Single)
        _X_MIN = myMinx
        _Y_MIN = myMiny
        _X_MAX = myMaxx
        _Y_MAX = myMaxy
    End Sub

    Public Sub ChkMinMax(ByVal chkX As Single, ByVal chkY As Single)
        If _X_MIN > chkX Then
            _X_MIN = chkX
        End If
        If _Y_MIN > chkY Then
            _Y_MIN = chkY
        End If
        If _X_MAX < chkX Then
            _X_MAX = chkX
        End If
        If _Y_MAX < chkY Then
            _Y_MAX = chkY
        End If
    End Sub

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Clone = New MinMax(Me)
    End Function

    Public Function IsEquals(other As MinMax) As Boolean
        If X_MIN <> other.X_MIN Then Return False
        If Y_MIN <> other.Y_MIN Then Return False
        If X_MAX <> other.X_MAX Then Return False
        If Y_MAX <> other.Y_MAX Then Return False
        Return True
    End Function

End Class
