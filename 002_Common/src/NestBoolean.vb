''' <summary>
''' Counts nested True and False settings of Flag, starting at 1 and True. Flag turns False when the
''' count reaches 0 and turns True again only when it climbs back to 1.
''' </summary>
Friend Class NestBoolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub
    Private Sub InitializeComponent()
        _counter = 1
        _flag = True

    End Sub
    '****************
    '* コードらしいコード
    Private Property Counter() As Integer
        Get
            Counter = _counter
        End Get

        Set(ByVal Value As Integer)
            _counter = Value

        End Set
    End Property
    Private _counter As Integer
    Private _flag As Boolean
    Public Property Flag() As Boolean
        Get
            Flag = _flag
        End Get
        Set(ByVal Value As Boolean)
            ' For example, False, False, then True leaves the count at 0, so Flag stays False
            ' until one more True.
            If Value Then
                Counter = Counter + 1
                If Counter = 1 Then _flag = True
            Else
                Counter = Counter - 1
                If Counter = 0 Then _flag = False
            End If
        End Set
    End Property

End Class
