''' <summary>
''' A flat menu button built from two panels and two labels, all of whose mouse events feed shared
''' handlers. The handlers set pressed and hover flags, repaint, and re-raise the input as the
''' control's own Click, MouseLeave and MouseMove events. OnPaint reads the flags to pick a fill
''' colour. Leaving starts Timer1, whose tick does the delayed repaint back to the idle colour.
''' </summary>
Public Class MenuButton : Inherits System.Windows.Forms.UserControl

    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' These two flags are the only state OnPaint reads; when both are set, pressed wins over
    ''' hover.
    ''' </summary>
    Private ClickFlg As Boolean = False
    Private OverFlg As Boolean = False
    Dim OverColor As Color = Color.White
    Dim ClickColor As Color = Color.Gray
    Dim BackGroundColor As Color = Color.LightGray

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'コントロールの既定のテキストを上書きします。
    Public Overrides Property Text() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal Value As String)
            Label1.Text = Value
        End Set
    End Property


    Public Property IconImage() As Image
        Get
            Return Panel2.BackgroundImage
        End Get
        Set(ByVal Value As Image)
            Panel2.BackgroundImage = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores nothing itself; the value is just whether lbl_Extension is shown.
    ''' </summary>
    Public Overloads Property Extension() As Boolean

        Get
            Return lbl_Extension.Visible
        End Get
        Set(ByVal Value As Boolean)
            lbl_Extension.Visible = Value
        End Set
    End Property

    Private Sub All_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown, Label1.MouseDown, Panel2.MouseDown, lbl_Extension.MouseDown
        ' Refresh paints at once, so the pressed colour shows before the button is released.
        ClickFlg = True
        Me.Refresh()
    End Sub

    Private Sub All_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp, Label1.MouseUp, Panel2.MouseUp, lbl_Extension.MouseUp
        ClickFlg = False
        Me.Refresh()
        ' Raised on every mouse-up over any child, and the MouseEventArgs is passed on as plain
        ' EventArgs.
        RaiseEvent Click(Me, e)
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.MouseLeave, Label1.MouseLeave, Panel2.MouseLeave, lbl_Extension.MouseLeave
        OverFlg = False
        ' Clearing the pressed flag here keeps a press that is dragged off the button from staying
        ' grey.
        ClickFlg = False
        ' The repaint is deferred: moving from Label1 onto Panel2 fires MouseLeave and then
        ' MouseMove, which sets OverFlg again, so the tick skips the repaint and the button does
        ' not flicker.
        Timer1.Start()
        RaiseEvent MouseLeave(Me, e)
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove, Label1.MouseMove, Panel2.MouseMove, lbl_Extension.MouseMove
        ' Only the first move after a leave repaints.
        If OverFlg = False Then
            OverFlg = True
            Me.Refresh()
        End If
        RaiseEvent MouseMove(Me, e)

    End Sub


    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If OverFlg = False Then
            Me.Refresh()
        End If
        Timer1.Stop()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myPen As Pen
        If ClickFlg = True Then
            myPen = New Pen(ClickColor, 1)
        ElseIf OverFlg = True Then
            myPen = New Pen(OverColor, 1)
        Else
            myPen = New Pen(BackGroundColor, 1)
        End If
        ' The fill and the border share one inset rectangle; at Width 100 it starts at x=1 and is
        ' 97 wide.
        e.Graphics.FillRectangle(myPen.Brush, 1, 1, Me.Width - 3, Me.Height - 3)
        Dim myPencilor As Color = Color.Gray
        Dim myPenL As Pen = New Pen(myPencilor, 1)
        e.Graphics.DrawRectangle(myPenL, 1, 1, Me.Width - 3, Me.Height - 3)
        myPenL.Dispose()
        myPen.Dispose()

        MyBase.OnPaint(e)

    End Sub
#End Region

    
End Class
