' Base class for panning the view of a HasTfdataGraphics form. Its CanBeginScroll, CanScrollMove
' and CanFinishScroll all return False and GetOffset yields zero, so a subclass decides when
' panning happens and how far. Calls must run in the order Begin, then Scrolling any number of
' times, then Finish. Begin saves the start pixel, world point and cursor and sets REDRAW_LOCK_SW,
' Scrolling shifts the form's scales and redraws, and Finish restores the cursor, redraws and
' clears the lock. CorrectOffset keeps a shifted view inside the data extents widened by half
' their size.
Imports Common
Imports Common.Vb6Enum_MODULE
Imports DataSetLibrary.FilePackage
''' <summary>
''' 表示領域を移動するためのクラス列である
''' </summary>
Friend Class Scroll

    ''' <summary>
    ''' Zoomエリアを移動するときに選択するボタン
    ''' </summary>
    Private _scrollButonn As MouseButtons
    ''' <summary>
    ''' Zoomエリアを移動する時に表示するカーソル
    ''' </summary>
    Private _scrollCursor As Cursor
    ''' <summary>
    ''' スクロール中であることを表す変数
    ''' </summary>
    Private _isScrolling As Boolean = False

    ''' <summary>
    ''' スクロールが開始された座標
    ''' </summary>
    Private _startPosition As PointF
    ''' <summary>
    ''' スクロールが開始される直前のPixel座標
    ''' </summary>
    Private _startPixel As PointF
    ''' <summary>
    ''' スクロール開始時のカーソル（スクロール終了時に使う)
    ''' </summary>
    Private _startCursor As Cursor
    ''' <summary>
    ''' True from Begin until the first Scrolling call that passes isValidDistance. While it is set,
    ''' small pointer jitter is ignored and Finish skips the zoom redraw.
    ''' </summary>
    Private _isFirstMove As Boolean = False
    ''' <summary>
    ''' Records whether Begin was given the zoom area; it chooses the redraw done after each shift.
    ''' </summary>
    Private _isZoom As Boolean = False


    ''' <summary>
    ''' スクロールボタン[protected]
    ''' </summary>

    Protected Property ScrollButton() As MouseButtons
        Get
            Return Me._scrollButonn
        End Get
        Set(ByVal value As MouseButtons)
            Me._scrollButonn = value
        End Set
    End Property

    ''' <summary>
    '''  スクロールカーソルについて
    ''' </summary>
    Public Property ScrollCursor() As Cursor
        Get
            Return _scrollCursor
        End Get
        Set(ByVal value As Cursor)
            _scrollCursor = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this mirrors the state into the shared Scroll_Inh flag, 1 while scrolling and 0
    ''' otherwise.
    ''' </summary>
    Public Property IsScrolling() As Boolean
        Get
            Return _isScrolling
        End Get
        Set(ByVal value As Boolean)
            _isScrolling = value
            If value Then
                Scroll_Inh = 1
            Else
                Scroll_Inh = 0
            End If
        End Set
    End Property

    Public Property StartPosition() As PointF
        Get
            Return _startPosition
        End Get
        Set(ByVal value As PointF)
            _startPosition = value
        End Set
    End Property

    Public Property StartPixel() As PointF
        Get
            Return _startPixel
        End Get
        Set(ByVal value As PointF)
            _startPixel = value
        End Set
    End Property

    Public Property StartCursor() As Cursor
        Get
            Return _startCursor
        End Get
        Set(ByVal value As Cursor)
            _startCursor = value
        End Set
    End Property

    Public Property IsFirstMove() As Boolean
        Get
            Return _isFirstMove
        End Get
        Set(ByVal value As Boolean)
            _isFirstMove = value
        End Set
    End Property

    Public Property IsZoom() As Boolean
        Get
            Return _isZoom
        End Get
        Set(ByVal value As Boolean)
            _isZoom = value
        End Set
    End Property

    ''' <summary>
    ''' マウスボタンによってスクロール開始条件を満たしているかどうか
    ''' </summary>
    Public Overridable Function CanBeginScroll(ByRef myButton As MouseButtons) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' キーコマンドによってスクロール開始条件を満しているかどうか
    ''' </summary>
    Public Overridable Function CanBeginScroll(ByRef myKeycode As Vb6KeyCode) As Boolean
        Return False
    End Function


    ''' <summary>
    ''' スクロールの移動が可能であるかを取得する
    ''' </summary>
    Public Overridable Function CanScrollMove(ByRef myButton As MouseButtons) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' スクロールを終了してもよい条件を満たしているかを取得する
    ''' </summary>
    Public Overridable Function CanFinishScroll(ByRef myButton As MouseButtons) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' スクロールを開始する
    ''' </summary>
    Public Overridable Sub Begin(ByRef myForm As HasTfdataGraphics, ByRef x As Single, ByRef y As Single, ByVal myZoom As Boolean)

        Try
            ' REDRAW_LOCK_SW stays 1 until Finish clears it.
            REDRAW_LOCK_SW = 1

            Call CROSS_CUR_MOVE((-1), 0, 0)
            IsZoom = myZoom
            Me.StartPixel() = New PointF(x, y)
            ' StartPixel keeps the raw coordinates for the jitter check, and StartPosition keeps
            ' their world values from ConvX and ConvY.
            Me.StartPosition() = New PointF(myForm.ConvX(x), myForm.ConvY(y))
            ' The form's cursor is saved so Finish can put it back.
            Me.StartCursor() = myForm.scursor
            myForm.scursor = ScrollCursor
            work_dw.RP_SourceReDraw = True
            Me.IsScrolling() = True
            Me.IsFirstMove() = True
        Catch ex As Exception
            MsgBox("Cannot Start Smooth Scroll")
            Me.IsScrolling() = False
        End Try


    End Sub

    ''' <summary>
    ''' スクロールを終了する
    ''' </summary>
    Public Overridable Sub Finish(ByRef myForm As HasTfdataGraphics, ByRef x As Single, ByRef y As Single)

        ' The timer is switched off before the Try, so it stops even if a redraw below throws.
        MIRACLE_1.SSTimer.Enabled = False

        Try

            myForm.scursor = StartCursor()
            ' The zoom area is redrawn only if the view actually moved and the zoom area was the
            ' one scrolled.
            If (Not Me.IsFirstMove()) AndAlso IsZoom Then
                Call DISP_TF_DT_CALL(2, 0)
                Call ZOOM_WAKU(0)
            End If
            Call DISP_TF_DT_CALL(1, False)
            REDRAW_LOCK_SW = 0
            Me.IsScrolling() = False

        Catch ex As Exception
            Me.IsScrolling() = False
            Return
        End Try
    End Sub
    ''' <summary>
    ''' 移動距離が妥当であるかを取得する
    ''' </summary>
    Protected Overridable Function isValidDistance(ByVal x As Single, ByVal y As Single) As Boolean
        ' Only the first move is filtered, and it must exceed 2 units on some axis. For example,
        ' dx 2 with dy 1 returns False, while dx 3 returns True; later moves always pass.
        If Me.IsFirstMove Then
            Dim SCROLL_DIS As Single = 2
            If SCROLL_DIS < Math.Abs(x) Then
                Return True
            End If
            If SCROLL_DIS < Math.Abs(y) Then
                Return True
            End If
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clamps the offset so the shifted view stays within the data range widened by half its size
    ''' on each side. Example: X_MIN 0 and X_MAX 100 allow -50..150, so a view of 0..40 with offsetX
    ''' -70 has tx moved from -70 to -50, and offsetX becomes -50. The minimum check runs first, so
    ''' when the view is wider than the range the maximum side decides.
    ''' </summary>
    Protected Shared Sub CorrectOffset(ByRef myForm As HasTfdataGraphics, ByRef offsetX As Single, ByRef offsetY As Single)
        With myForm
            Dim tx As Double
            Dim ty As Double
            Dim dex As Double
            Dim dey As Double

            Dim maxEX As Double
            Dim maxEY As Double
            Dim minEX As Double
            Dim minEY As Double


            Dim dx As Double = X_MAX - X_MIN
            Dim dy As Double = Y_MAX - Y_MIN

            Dim mdx As Double = dx / 2
            Dim mdy As Double = dy / 2


            'わくをマイナスにも作成(2006/1/22追加)
            maxEX = X_MAX + mdx
            minEX = X_MIN - mdx
            maxEY = Y_MAX + mdy
            minEY = Y_MIN - mdy

            tx = .MinX + offsetX
            dex = .MaxX + offsetX
            If tx < minEX Then
                dex += (minEX - tx)
                tx = minEX
            End If

            If dex > maxEX Then
                tx += (maxEX - dex)
                dex = maxEX
            End If


            ty = .MinY + offsetY
            dey = .MaxY + offsetY
            If ty < minEY Then
                dey += (minEY - ty)
                ty = minEY
            End If

            If dey > maxEY Then
                ty += (maxEY - dey)
                dey = maxEY
            End If

            offsetX = tx - .MinX
            offsetY = ty - .MinY
        End With
    End Sub

    ''' <summary>
    ''' オフセット値を計算する
    ''' </summary>
    Protected Overridable Sub GetOffset(ByRef myForm As HasTfdataGraphics, ByVal x As Single, ByVal y As Single, ByRef offsetX As Single, ByRef offsetY As Single)
        offsetX = 0
        offsetY = 0
    End Sub


    Public Overridable Sub Scrolling(ByRef myForm As HasTfdataGraphics, ByRef x As Single, ByRef y As Single)
        ' The distance is measured from the pixel where Begin was called, not from the previous
        ' move.
        Dim dx As Single = Me.StartPixel().X - x
        Dim dy As Single = Me.StartPixel().Y - y
        If Not Me.isValidDistance(dx, dy) Then Return

        ' SDflg is raised once a move passes the jitter check.
        SDflg = 1

        Me.IsFirstMove() = False


        Dim offsetX As Single

        Dim offsetY As Single
        Call Me.GetOffset(myForm, x, y, offsetX, offsetY)

        Dim mintx As Double
        Dim maxtx As Double
        Dim minty As Double
        Dim maxty As Double

        myForm.SCursor = Me.ScrollCursor


        If offsetX <> 0 Or offsetY <> 0 Then
            mintx = myForm.MinX + offsetX
            maxtx = myForm.MaxX + offsetX
            minty = myForm.MinY + offsetY
            maxty = myForm.MaxY + offsetY

            ' The visible window keeps its width and height and is moved by the offset.
            myForm.InitP1Scales(mintx, minty, maxtx, maxty, p_twip)
            ' Zoom scrolling redraws the zoom frame; otherwise the scrollbar values and the mini
            ' view are refreshed.
            If Me.IsZoom Then
                Call ZOOM_WAKU(2)
                work_dw.RP_SourceReDraw = True
            Else
                work_dw.RP_SourceReDraw = True
                Call SCRL_V_VALUE_SET()
                mini.Redraw()
            End If

        End If


    End Sub
End Class
