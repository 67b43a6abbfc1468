' Auto-scroll that starts on the F5 key, since a mouse button never starts it. After Begin, the
' pointer's world offset from an anchor point sets the scroll direction and speed; Begin enables
' SSTimer and Scrolling sets its interval. GetOffset snaps the direction to one of eight, ignores
' a dead zone near the anchor and distances past an upper limit, and moves the anchor along with
' the view. SelectCursor picks the pan cursor and leaves the absolute distances in dx and dy for
' the next Scrolling call.
Imports Common
Imports Common.Vb6Enum_MODULE
Friend Class SmoothScroll
    Inherits Scroll
    ''' <summary>
    ''' Distances scale with the visible width or height taken in Begin. With a width of 1000, the
    ''' step unit is 20, the dead zone 40 and the upper limit 600.
    ''' </summary>
    Private Const Scroll_Dis As Single = 0.02
    Private Const Scroll_Min As Short = 2
    Private Const Scroll_Hig As Short = 30
    ''' <summary>
    ''' 0.57735 is tan 30°, so a direction within 30° of an axis snaps to that axis and any other
    ''' direction snaps to the diagonal.
    ''' </summary>
    Private Const DeltTangent As Single = 0.57735 '60度

    Private Scroll_XDis As Double
    Private Scroll_YDis As Double
    Private Scroll_XMin As Double
    Private Scroll_YMin As Double
    Private Scroll_XHig As Double
    Private Scroll_YHig As Double

    ''' <summary>
    ''' Anchor in world coordinates; it starts at the pointer position in Begin and moves by each
    ''' applied offset.
    ''' </summary>
    Private Scroll_XBas As Double
    Private Scroll_YBas As Double

    'スクロールを行ったかどうかを表す(True: スクロールを行った)
    Private IsScrolled As Boolean

    Public Sub New()
        MyBase.ScrollCursor = Cursors.NoMove2D
    End Sub
    Public Overrides Function CanBeginScroll(ByRef myButton As MouseButtons) As Boolean
        Return False
    End Function
    Public Overrides Function CanBeginScroll(ByRef myKeycode As Vb6KeyCode) As Boolean
        If Me.IsScrolling Then
            Return False
        End If
        If myKeycode = Vb6KeyCode.F5 Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function CanScrollMove(ByRef myButton As MouseButtons) As Boolean
        If Not Me.IsScrolling Then
            Return False
        End If
        Return True
    End Function

    Public Overrides Function CanFinishScroll(ByRef myButton As MouseButtons) As Boolean
        If Not Me.IsScrolling Then
            Return False
        End If
        ' Finishing is refused until at least one move has been applied.
        If Me.IsFirstMove() Then
            Return False
        End If

        Return True
    End Function



    Private Sub DisplayWaku(ByRef myForm As HasTfdataGraphics)
        With myForm
            .P1Graphics.DrawWidth = 2
            .P1Graphics.DrawMode = Vb6DrawMode.vbXorPen
            .P1Graphics.FillStyle = Vb6FillStyle.vbFSTransparent
            ' The box spans Scroll_XMin on each side of the anchor, marking the dead zone; with
            ' the anchor at 500 and XMin 40 it runs from 460 to 540. The XOR pen means drawing it
            ' again over the same spot erases it.
            Dim xbas As Double = Me.Scroll_XBas - Me.Scroll_XMin
            Dim xhigh As Double = xbas + Scroll_XMin * 2
            Dim ybas As Double = Scroll_YBas - Scroll_YMin
            Dim yhigh As Double = ybas + Scroll_YMin * 2
            .P1Graphics.Line(CSng(xbas), CSng(ybas), CSng(xhigh), CSng(yhigh), &HFFFFFF, "B")
        End With
    End Sub

    Public Overrides Sub Begin(ByRef myform As HasTfdataGraphics, ByRef x As Single, ByRef y As Single, ByVal myZoom As Boolean)
        MyBase.Begin(myform, x, y, myZoom)
        With myform
            Scroll_XBas = .ConvX(x)
            Scroll_YBas = .ConvY(y)
            Scroll_XDis = Math.Abs(.MaxX - .MinX) * Scroll_Dis
            Scroll_YDis = Math.Abs(.MaxY - .MinY) * Scroll_Dis
            Scroll_XMin = Scroll_XDis * Scroll_Min
            Scroll_YMin = Scroll_YDis * Scroll_Min
            Scroll_XHig = Scroll_XDis * Scroll_Hig
            Scroll_YHig = Scroll_YDis * Scroll_Hig
        End With
        MIRACLE_1.SSTimer.Enabled = True
    End Sub

    Protected Overrides Sub GetOffset(ByRef myForm As HasTfdataGraphics, ByVal x As Single, ByVal y As Single, ByRef offsetX As Single, ByRef offsetY As Single)
        Dim dx As Single
        Dim dy As Single
        Dim adx As Single
        Dim ady As Single
        dx = CSng(myForm.ConvX(x) - Scroll_XBas)
        dy = CSng(myForm.ConvY(y) - Scroll_YBas)
        adx = Math.Abs(dx)
        ady = Math.Abs(dy)
        ' When dx + dy is 0, such as 5 and -5, no snapping is done. Otherwise dx 100 with dy 40
        ' gives 40 < 57.7, so dy becomes 0, while dx 100 with dy 70 gives dy 100 with its sign
        ' kept.
        If dx + dy <> 0 Then
            If adx > ady Then
                If ady < (DeltTangent * adx) Then
                    dy = 0


                Else
                    dy = adx * Math.Sign(dy)
                End If
            Else
                If adx < (DeltTangent * ady) Then
                    dx = 0

                Else
                    dx = ady * Math.Sign(dx)
                End If
            End If
        End If

        SelectCursor(dx, dy)
        adx = Math.Abs(dx)
        ady = Math.Abs(dy)
        ' No scroll happens inside the dead zone on both axes, or at or past the upper limit on
        ' either axis.
        If (adx < Scroll_XMin And ady < Scroll_YMin) Or (adx >= Scroll_XHig Or ady >= Scroll_YHig) Then
            IsScrolled = False
            offsetX = 0
            offsetY = 0
        Else
            Dim offX As Double
            Dim offY As Double
            IsScrolled = True
            ' Speed grows with distance: the offset is 2% of the distance, so dx 50 gives an
            ' offset of 1 before clamping.
            offX = dx * Scroll_Dis
            offY = dy * Scroll_Dis
            offsetX = offX
            offsetY = offY
            Call Scroll.CorrectOffset(myForm, offsetX, offsetY)
            ' The anchor moves with the view by the clamped offset, so it stays at the same screen
            ' spot.
            Scroll_XBas = Scroll_XBas + offsetX
            Scroll_YBas = Scroll_YBas + offsetY
        End If
    End Sub
    Private Sub SelectCursor(ByVal deltX As Single, ByVal deltY As Single)
        ' dx and dy are not locals here; their absolute values are kept for Scrolling to read.
        dx = Math.Abs(deltX)
        dy = Math.Abs(deltY)
        If (dx < Scroll_XMin And dy < Scroll_YMin) Or (dx >= Scroll_XHig Or dy >= Scroll_YHig) Then
            Me.ScrollCursor = Cursors.NoMove2D
            Exit Sub
        End If
        Me.ScrollCursor = Cursors.NoMove2D
        Select Case deltX
            Case 0

                Select Case deltY
                    Case Is > 0
                        Me.ScrollCursor = Cursors.PanNorth
                    Case Is < 0
                        Me.ScrollCursor = Cursors.PanSouth
                End Select

            Case Is > 0
                Select Case deltY
                    Case 0
                        Me.ScrollCursor = Cursors.PanEast

                    Case Is > 0
                        Me.ScrollCursor = Cursors.PanNE

                    Case Is < 0
                        Me.ScrollCursor = Cursors.PanSE

                End Select
            Case Is < 0
                Select Case deltY
                    Case 0
                        Me.ScrollCursor = Cursors.PanWest

                    Case Is > 0

                        Me.ScrollCursor = Cursors.PanNW

                    Case Is < 0
                        Me.ScrollCursor = Cursors.PanSW

                End Select
        End Select

    End Sub
    Public Overrides Sub Scrolling(ByRef myForm As HasTfdataGraphics, ByRef x As Single, ByRef y As Single)
        ' dx and dy still hold values from the previous SelectCursor, because the base Scrolling
        ' runs GetOffset after this. The interval is 100 inside the dead zone, 20 in the active
        ' band and 60 beyond it.
        If dx < Scroll_XMin And dy < Scroll_YMin Then  '近接
            MIRACLE_1.SSTimer.Interval = 100
        ElseIf dx < Scroll_XHig And dy < Scroll_YHig Then
            MIRACLE_1.SSTimer.Interval = 20
        Else
            MIRACLE_1.SSTimer.Interval = 60
        End If
        MyBase.Scrolling(myForm, x, y)
        ' The dead-zone frame is drawn only on calls where an offset was applied.
        If Me.IsScrolled Then
            DisplayWaku(myForm)
        End If


    End Sub
End Class
