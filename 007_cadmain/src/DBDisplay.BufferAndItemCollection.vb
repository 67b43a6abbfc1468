' Draws the dot pattern of one polar grid, keeps an off-screen drawing buffer, and holds the
' display items with the routines that draw and remove them. H_GRID walks rays out from a grid
' centre in radial steps and draws a small dot at each point inside the grid's rectangle. When the
' centre lies outside that rectangle it asks HYOJI_OK_CHK about each dot. Buffer must be used in
' order: Initialize, SetSize, SetGraphics, then drawing through BufferGraphics or an HDC, then
' Render, which copies to the target and drops the buffer. DispCollection stores DispItem objects
' in one main list plus separate pin and hole slots, draws them through native handles or a
' Graphics, removes them by type, and keeps NetCount in step with the nets it holds.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class DBDisplay

    ''' <summary>
    ''' Row j of HGRD describes the grid. Columns 2 and 3 are the centre, 4 to 7 the rectangle
    ''' bounds, 8 the start angle and 9 the pitch in degrees, and 10 the radial step. When BRD_Mrr
    ''' is set, column 6 is the low x bound and column 4 the high one. dot = 3 maps points into the
    ''' main view and any other value into the zoom view. The loops advance only by the pitch and
    ''' the step, so both must be nonzero.
    ''' </summary>
    Private Sub H_GRID(ByRef j As Short, ByRef j8 As Short, ByRef dot As Single, ByRef pen As Pen, ByRef RT As Short, ByRef Graphics As Graphics)
        Dim col As Integer
        Dim hit As Short
        Dim sz As Integer
        Dim ang As Double
        Dim dy As Single
        Dim idx As Short
        Dim gx As Integer
        Dim gy As Integer
        Dim rad As Single
        Dim cx As Double
        Dim cy As Double
        Dim amin As Single
        Dim amax As Single
        Dim pitch As Single
        Dim stAng As Single
        Dim angs(3) As Single
        Dim wk As Single
        Dim px As Double
        Dim py As Double
        Dim cxs(3) As Single
        Dim cys(3) As Single
        Dim inArea As Boolean

        col = ColorTranslator.ToOle(pen.Color)
        cx = HGRD(j, 2)
        cy = HGRD(j, 3)
        pitch = HGRD(j, 9) * Math.PI / 180
        sz = 3
        If BRD_Mrr <> 0 Then
            ' Mirroring reflects the start angle across the vertical axis and keeps it within 0 to
            ' 360: 30 becomes 150, 200 becomes 340 and 180 becomes 0.
            If HGRD(j, 8) <= 180 Then
                wk = 180 - HGRD(j, 8)
            Else
                wk = 540 - HGRD(j, 8)
            End If
            stAng = wk * Math.PI / 180
            inArea = Not (cx < HGRD(j, 6) Or cx > HGRD(j, 4))
        Else
            stAng = HGRD(j, 8) * Math.PI / 180
            inArea = Not (cx < HGRD(j, 4) Or cx > HGRD(j, 6))
        End If

        ' With the centre inside the rectangle, rays cover the full circle from stAng. Each ray is
        ' walked outward from one step (the centre itself gets no dot) until it leaves the
        ' rectangle. These dots skip HYOJI_OK_CHK, and the sub ends here.
        If inArea AndAlso Not (cy < HGRD(j, 5) Or cy > HGRD(j, 7)) Then
            For ang = stAng To stAng + 2 * Math.PI Step pitch
                rad = HGRD(j, 10)
                Do
                    px = cx + rad * Math.Cos(ang)
                    py = cy + rad * Math.Sin(ang)
                    If BRD_Mrr <> 0 Then
                        If px < HGRD(j, 6) Or px > HGRD(j, 4) Then Exit Do
                    Else
                        If px < HGRD(j, 4) Or px > HGRD(j, 6) Then Exit Do
                    End If
                    If py < HGRD(j, 5) Or py > HGRD(j, 7) Then Exit Do
                    If dot = 3 Then
                        ' Model to pixel: x is measured from the view's left edge and y down from
                        ' its top edge, so y is flipped, and each is scaled by the view's factor.
                        gx = CInt(POL_XC * (px - MX1))
                        gy = CInt(POL_YC * (MY2 - py))
                    Else
                        gx = CInt(POL_ZXC * (px - zx1))
                        gy = CInt(POL_ZYC * (zy2 - py))
                    End If
                    ' Each dot is a 3-pixel circle started one pixel left of and above the mapped
                    ' point, so it sits about on it.
                    Graphics.DrawArc(pen, gx - 1, gy - 1, sz, sz, 0, 360)
                    rad += HGRD(j, 10)
                Loop
            Next
            Exit Sub
        End If

        ' With the centre outside the rectangle, only rays that can cross it are drawn, so the
        ' direction from the centre to each of the four corners is found first.
        If BRD_Mrr <> 0 Then
            cxs(0) = HGRD(j, 6)
            cys(0) = HGRD(j, 5)
            cxs(1) = HGRD(j, 4)
            cys(1) = HGRD(j, 5)
            cxs(2) = HGRD(j, 4)
            cys(2) = HGRD(j, 7)
            cxs(3) = HGRD(j, 6)
            cys(3) = HGRD(j, 7)
        Else
            cxs(0) = HGRD(j, 4)
            cys(0) = HGRD(j, 5)
            cxs(1) = HGRD(j, 6)
            cys(1) = HGRD(j, 5)
            cxs(2) = HGRD(j, 6)
            cys(2) = HGRD(j, 7)
            cxs(3) = HGRD(j, 4)
            cys(3) = HGRD(j, 7)
        End If
        For idx = 0 To 3
            wk = cxs(idx) - cx
            dy = cys(idx) - cy
            ' A corner straight above or below the centre has a zero x difference; its angle is
            ' set directly to pi/2 or 3pi/2 rather than dividing by zero.
            If wk = 0 Then
                If cys(idx) > cy Then
                    angs(idx) = 1.5707964F
                Else
                    angs(idx) = 4.712389F
                End If
            Else
                ' Atan over the absolute x difference gives -pi/2 to pi/2. A corner to the left is
                ' reflected as pi minus that, and negatives are raised by 2pi, so every angle ends
                ' in 0 to 2pi. For a corner at (-1, 1) from the centre: atan(1) = pi/4, then
                ' 3pi/4.
                angs(idx) = Math.Atan(dy / Math.Abs(wk))
                If wk < 0 Then
                    angs(idx) = Math.PI - angs(idx)
                End If
                If angs(idx) < 0 Then
                    angs(idx) = 2 * Math.PI + angs(idx)
                End If
            End If
        Next
        amin = 9999
        amax = -9999
        For idx = 0 To 3
            If angs(idx) < amin Then
                amin = angs(idx)
            End If
            If angs(idx) > amax Then
                amax = angs(idx)
            End If
        Next
        ' A spread above pi means the corners straddle angle 0. Angles below the midpoint get 2pi
        ' added so that the range is contiguous. For angles 0.2 and 6.0: the midpoint is 3.1, 0.2
        ' becomes 6.48, and the range is 6.0 to 6.48.
        If Math.Abs(amax - amin) > Math.PI Then
            For idx = 0 To 3
                If angs(idx) < (amin + amax) / 2 Then
                    angs(idx) = angs(idx) + 2 * Math.PI
                End If
            Next
            amin = 9999
            amax = -9999
            For idx = 0 To 3
                If angs(idx) < amin Then
                    amin = angs(idx)
                End If
                If angs(idx) > amax Then
                    amax = angs(idx)
                End If
            Next
        End If
        ' Both ends are snapped onto the rays counted from stAng. The start goes to the nearest
        ' ray, and the end to the last ray at or below it: with stAng 0 and pitch
        ' 10 degrees, 23 gives 20, 47 gives 40 and 44 gives 40.
        amin = Math.Floor((amin - stAng + pitch / 2) / pitch) * pitch + stAng
        amax = Math.Floor((amax - stAng) / pitch) * pitch + stAng
        ' The 0.001 margin keeps the last snapped ray from being lost to rounding in the Double
        ' loop.
        For ang = amin To amax + 0.001 Step pitch
            ' Each ray is walked from the centre. Steps outside the rectangle continue until it is
            ' entered, steps inside draw and continue, and the first step outside after entering
            ' ends the ray. Past X_MAX - X_MIN the ray is given up, so a ray that never meets the
            ' rectangle still ends.
            rad = 0
            hit = 0
            Do
                If rad > X_MAX - X_MIN Then
                    hit = 1
                Else
                    px = cx + rad * Math.Cos(ang)
                    py = cy + rad * Math.Sin(ang)
                    If BRD_Mrr <> 0 Then
                        inArea = Not (px < HGRD(j, 6) Or px > HGRD(j, 4))
                    Else
                        inArea = Not (px < HGRD(j, 4) Or px > HGRD(j, 6))
                    End If
                    If inArea AndAlso Not (py < HGRD(j, 5) Or py > HGRD(j, 7)) Then
                        ' A dot is drawn only when the check leaves RT at 0, meaning the point
                        ' lies strictly inside an enabled grid. RT is ByRef, so the last result
                        ' also reaches the caller.
                        HYOJI_OK_CHK(RT, px, py, j8)
                        If RT = 0 Then
                            If dot = 3 Then
                                gx = CInt(POL_XC * (px - MX1))
                                gy = CInt(POL_YC * (MY2 - py))
                            Else
                                gx = CInt(POL_ZXC * (px - zx1))
                                gy = CInt(POL_ZYC * (zy2 - py))
                            End If
                            Graphics.DrawArc(pen, gx - 1, gy - 1, sz, sz, 0, 360)
                        End If
                        rad += HGRD(j, 10)
                        hit = 1
                        ' Continue Do skips the exit test below, so the walk goes on while inside.
                        ' hit = 1 makes the first step outside end the ray.
                        Continue Do
                    End If
                End If
                If hit <> 0 Then Exit Do
                rad += HGRD(j, 10)
            Loop
        Next
    End Sub

    ''' <summary>
    ''' RT stays 0 when (X, Y) lies strictly inside any enabled grid: one of the eight HGRD
    ''' rectangles or one of the first j8 rotated iGRD rectangles. Column 1 = 1 enables an entry,
    ''' and entries with a zero pitch or step are ignored. RT becomes 1 only after every entry
    ''' fails; points on an edge do not count as inside.
    ''' </summary>
    Private Sub HYOJI_OK_CHK(ByRef RT As Short, ByRef X As Double, ByRef Y As Double, ByRef j8 As Short)
        RT = 0
        Dim ang As Double
        Dim idx As Short
        For idx = 1 To 8
            If HGRD(idx, 1) = 1 Then
                If HGRD(idx, 9) = 0 Or HGRD(idx, 10) = 0 Then
                    Continue For
                End If
                ' On mirrored boards the x bounds sit in column 6 (low) and column 4 (high), the
                ' reverse of the normal case.
                If BRD_Mrr <> 0 Then
                    If HGRD(idx, 4) > X And HGRD(idx, 6) < X Then
                        If HGRD(idx, 7) > Y And HGRD(idx, 5) < Y Then
                            Exit Sub
                        End If
                    End If
                Else
                    If HGRD(idx, 6) > X And HGRD(idx, 4) < X Then
                        If HGRD(idx, 7) > Y And HGRD(idx, 5) < Y Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Next

        Dim dx As Double
        Dim dy As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim tx As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim ty As Double
        For idx = 1 To j8
            If iGRD(idx, 1) = 1 Then
                If iGRD(idx, 8) = 0 Or iGRD(idx, 9) = 0 Then
                    Continue For
                End If
                x1 = iGRD(idx, 4)
                x2 = iGRD(idx, 6)
                y1 = iGRD(idx, 5)
                y2 = iGRD(idx, 7)
                ang = iGRD(idx, 10)
                GRID_IH(x1, y1, x2, y2, ang)
                If BRD_Mrr <> 0 Then
                    tx = x1
                    x1 = x2
                    x2 = tx
                End If
                ' The angle is cut to 90 degrees or less by whole quarter turns: 200 becomes 110,
                ' then 20, while 90 stays 90.
                Do While ang > 90
                    ang -= 90
                Loop
                ' The far corner and the test point are both rotated about (x1, y1) by the negated
                ' angle. This lines the rectangle up with the axes, so a plain strict bounds test
                ' decides. With an angle of 0 the points are unchanged.
                ang = -(ang * Math.PI / 180)
                dx = x1 - x2
                dy = y1 - y2
                x2 = x1 - (dx * Math.Cos(ang) - dy * Math.Sin(ang))
                y2 = y1 - (dx * Math.Sin(ang) + dy * Math.Cos(ang))
                dx = x1 - X
                dy = y1 - Y
                tx = x1 - (dx * Math.Cos(ang) - dy * Math.Sin(ang))
                ty = y1 - (dx * Math.Sin(ang) + dy * Math.Cos(ang))
                If x2 > tx And x1 < tx Then
                    If y2 > ty And y1 < ty Then
                        Exit Sub
                    End If
                End If
            End If
        Next
        RT = 1
    End Sub

#Region "Buffer Graphics"
    Partial Public Structure Buffer
        ''' <summary>
        ''' Buffer is a value type, so calling these methods on a copy, such as one returned by a
        ''' property, changes only the copy. Callers must keep it in one variable.
        ''' </summary>
        Private currentContext As BufferedGraphicsContext
        Private dj As BufferedGraphics
        Private Graphics As Graphics
        Private Size As Rectangle
        ''' <summary>
        ''' Filled by SetHdc(). While the handle is held, GDI+ drawing on the buffer's Graphics is
        ''' not allowed until Release.
        ''' </summary>
        Private Hdc As IntPtr
        Private Flag As Boolean
        ''' <summary>
        ''' Set by TrueImageGra so that Render also disposes the target Graphics; Reset clears it
        ''' after each frame.
        ''' </summary>
        Private ImageGra As Boolean

        ''' <summary>
        ''' Must run before SetGraphics, which allocates from currentContext.
        ''' </summary>
        Public Sub Initialize()
            currentContext = New BufferedGraphicsContext
            Reset()
        End Sub

        ''' <summary>
        ''' Allocates a buffer covering the last SetSize area over SGraphics. The same Graphics is
        ''' later the Render target.
        ''' </summary>
        Public Sub SetGraphics(ByRef SGraphics As Graphics)
            Graphics = SGraphics
            BufferSet()
            Flag = True
        End Sub

        Private Sub BufferSet()
            dj = currentContext.Allocate(Graphics, Size)
            dj.Graphics.Clip = New Region(dj.Graphics.VisibleClipBounds)
        End Sub

        Public Sub BufferClear(ByVal col As Color)
            ' Calls made before SetGraphics or after Render do nothing, because dj is Nothing
            ' then.
            If dj Is Nothing Then Exit Sub
            dj.Graphics.Clear(col)
        End Sub

        Public Sub SetHdc()
            If dj Is Nothing Then Exit Sub
            Hdc = dj.Graphics.GetHdc()
        End Sub

        Public Sub Release()
            If dj Is Nothing Then Exit Sub
            dj.Graphics.ReleaseHdc(Hdc)
        End Sub

        ''' <summary>
        ''' Copies the buffer to the target, frees it and clears the state, so each frame needs
        ''' SetGraphics again. With TrueImageGra set, the target Graphics is disposed too and must
        ''' not be used afterwards.
        ''' </summary>
        Public Sub Render()
            If dj Is Nothing Then Exit Sub
            dj.Render(Graphics)
            dj.Dispose()
            currentContext.Invalidate()
            If ImageGra Then
                Graphics.Dispose()
            End If
            Reset()
        End Sub

        Public Sub TrueImageGra()
            ImageGra = True
        End Sub

        ''' <summary>
        ''' Stores a handle without taking it from the buffer; Release passes whatever Hdc holds to
        ''' ReleaseHdc.
        ''' </summary>
        Public Sub SetHdc(ByVal hd As IntPtr)
            Hdc = hd
        End Sub

        Public Function GetHdc() As IntPtr
            Return Hdc
        End Function

        ''' <summary>
        ''' Returns Nothing when no buffer is allocated, so callers should test the result before
        ''' drawing.
        ''' </summary>
        Public Function BufferGraphics() As Graphics
            If dj Is Nothing Then Return Nothing
            Return dj.Graphics
        End Function

        ''' <summary>
        ''' The area that the next SetGraphics allocates.
        ''' </summary>
        Public Sub SetSize(ByVal Width As Integer, ByVal Height As Integer)
            Size = New Rectangle(0, 0, Width, Height)
        End Sub

        ''' <summary>
        ''' No buffer until the next SetGraphics.
        ''' </summary>
        Private Sub Reset()
            dj = Nothing
            Hdc = IntPtr.Zero
            Flag = False
            ImageGra = False
        End Sub

    End Structure
#End Region

#Region "基本Item"
    ''' <summary>
    ''' ItemType drives the type filters and the Select Case branches in DispCollection. Each
    ''' subclass supplies its own drawing for VB and for native handles, plus an equality test.
    ''' </summary>
    Public MustInherit Class DispItem
        Protected Friend ItemType As DispType
        Public ID As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Function EqualType(ByVal tp As DispType) As Boolean
            Return (ItemType = tp)
        End Function

        ''' <summary>
        ''' Both boxes become integer Rectangles, so fractional bounds are converted.
        ''' Rectangle.Intersect returns Rectangle.Empty when they do not overlap, and Empty equals
        ''' Nothing for a structure, which gives False.
        ''' </summary>
        Protected Function RectIntersect(ByVal prm As DspArc, _
                                         ByVal x1 As Double, ByVal y1 As Double, _
                                         ByVal x2 As Double, ByVal y2 As Double) As Boolean
            Dim rect1 As Rectangle
            Dim rect2 As Rectangle

            rect1 = New Rectangle(prm.xmin, prm.ymin, prm.xmax - prm.xmin, prm.ymax - prm.ymin)
            rect2 = New Rectangle(x1, y1, x2 - x1, y2 - y1)
            If Rectangle.Intersect(rect1, rect2) = Nothing Then
                Return False
            Else
                Return True
            End If
        End Function

        Public MustOverride Sub DisplayVB()
        Public MustOverride Sub DisplayC(ByVal mg As IntPtr, ByVal sg As IntPtr, ByVal tp As Integer)

        Public MustOverride Function EqualItem(ByVal item As DispItem) As Boolean
    End Class
#End Region

#Region "Display Item Collection"
    Partial Public Class DispCollection
        '******ZOOM プリミティブ構造体******'
        Public M_PRM As DspArc
        ''' <summary>
        ''' Main-view (M_PRM) and zoom-view (S_PRM) parameter blocks. PrmReset reloads both from the
        ''' current view globals at the start of each native draw.
        ''' </summary>
        Public S_PRM As DspArc

        ''' <summary>
        ''' Main list, used by every DrawItem overload. The pin items and holes below are kept
        ''' apart: pins are drawn only by DrawItemPins and holes only by DrawItemVB.
        ''' </summary>
        Private item As New List(Of DispItem)
        Private itemVcc As DispVCC
        Private itemGnd As DispGnd
        Private itemNC As DispNC
        Private itemPS As DispPS
        Private itemHole As New List(Of DispItem)

        ''' <summary>
        ''' Number of DispNet entries in item. DispNets, NetsDelete and ItemClean keep it current,
        ''' and NetComp reads it.
        ''' </summary>
        Private NetCount As Integer
        Private VbDrawDel As Boolean = True
        ''' <summary>
        ''' Shared, so NetBrink changes the setting for every DispCollection at once.
        ''' </summary>
        Private Shared _NetView As Boolean = True

        Sub NetBrink(Optional ByVal AllTrue As Boolean = False) '呼ばれる度に、指定なしでは切り替える
            If AllTrue Then _NetView = True : Exit Sub
            _NetView = Not _NetView
        End Sub
        WriteOnly Property DelProtect() As Boolean
            Set(ByVal b As Boolean)
                VbDrawDel = b
            End Set
        End Property
        Sub ReDraw()
            If ZOOMSW Then
                work_dw.Disp.DisplayAfter(3, 0, Nothing)
            Else
                work_dw.Disp.DisplayAfter(1, 0, Nothing)
            End If
        End Sub
        ''削除後走らせる、単に消すだけでは反映されない
        Sub ItemDelete(Optional ByVal NetDelete As Integer = 1)
            ' NetDelete = 1 clears all of item except entries whose ID is "LayerMode"; any other
            ' value also keeps the nets. Pins and holes are always cleared before the redraw.
            If NetDelete = 1 Then
                ItemClean() '全部 (ネットのないレイヤー以外)
            Else
                NetNotDelete() 'ネット以外
            End If
            VGDelete()
            NCDelete()
            PSDelete()
            HoleDelete()
            ReDraw()
        End Sub

        Public ReadOnly Property Length() As Integer
            Get
                Return item.Count
            End Get
        End Property

        ''' <summary>
        ''' Copies the current main view (MX1 to MY2, POL_XC, POL_YC) and zoom view (zx1 to zy2,
        ''' POL_ZXC, POL_ZYC) into the two blocks, so they match the view at the moment of drawing.
        ''' </summary>
        Private Sub PrmReset()
            M_PRM.xmin = MX1
            M_PRM.ymin = MY1
            M_PRM.xmax = MX2
            M_PRM.ymax = MY2
            M_PRM.XC = POL_XC
            M_PRM.YC = POL_YC
            M_PRM.dot1 = DOT1_SIZE
            M_PRM.disp_width = 2
            M_PRM.draw_mode = 13

            S_PRM.xmin = zx1
            S_PRM.ymin = zy1
            S_PRM.xmax = zx2
            S_PRM.ymax = zy2
            S_PRM.XC = POL_ZXC
            S_PRM.YC = POL_ZYC
            S_PRM.dot1 = DOT1_SIZE_ZM
            S_PRM.disp_width = 2
            S_PRM.draw_mode = 13
        End Sub

        'winodwsのおそるべきパフォーマンスの一角(10000個のラインも一発!)
        Public Sub DrawItem(ByRef g As Graphics)
            Dim i As Integer
            'ここから高速化
            For i = 0 To item.Count - 1
                Select Case item(i).ItemType
                    Case DispType.DispSurface
                        Dim sf As WDispSurface = CType(item(i), WDispSurface)
                        ' Only surfaces are drawn here. A white pen is replaced by Pens.Black for
                        ' the call, and the item's own pen is left unchanged.
                        work_dw.Disp.DispSurface(g, sf.pts, If(sf.Pen.Color = Color.White, Pens.Black, sf.Pen))
                        sf = Nothing
                End Select
            Next
            'ここまで。
        End Sub

        ''' <summary>
        ''' Every block is drawn with draw_color 10 and the item's own count. A DispBlockOC sets its
        ''' colour in the native layer for its own call only and resets it afterwards, so the colour
        ''' does not carry over to the next block.
        ''' </summary>
        Public Sub DrawItem(ByVal mg As IntPtr, ByVal prm As DspAll)
            Dim dt As DspData
            Dim pv As New PUB

            dt = New DspData
            pv.Initialize()
            pv.fromDspAll(prm)
            pv.toDspData(dt)
            dt.draw_color = 10
            Dim i As Integer
            For i = 0 To item.Count - 1
                Select Case item(i).ItemType
                    Case DispType.DispBlock
                        Dim bl As DispBlock = CType(item(i), DispBlock)
                        dt.CNT = bl.ct
                        ' DispBlock is placed at its own x, y, while DispBlockOC is drawn at 0, 0.
                        work_dw.Disp.DisplayBlock(mg, 0, dt, bl.rec, bl.x, bl.y, bl.Del)
                        bl = Nothing
                    Case DispType.DispBlockOC
                        Dim bl As DispBlockOC = CType(item(i), DispBlockOC)
                        dt.CNT = bl.ct
                        DataSetLibrary.DataSet.Instance.CppFacade.CppSetBlockColor(ColorTranslator.ToOle(bl.Color))
                        work_dw.Disp.DisplayBlock(mg, 0, dt, bl.rec, 0, 0, bl.Del)
                        DataSetLibrary.DataSet.Instance.CppFacade.CppResetBlockColor()
                        bl = Nothing
                    Case DispType.DispSurface
                End Select
            Next
        End Sub

        'winodwsのおそるべきパフォーマンスの一角(10000個のラインも一発!)
        Public Sub DrawItem(ByVal mg As IntPtr, ByVal sg As IntPtr, Optional ByVal tp As Integer = 0)
            Dim i As Integer
            Dim en As Integer
            Dim st As Integer
            Dim tm As Integer
            'ここから高速化
            PrmReset()
            st = Environment.TickCount
            For i = 0 To item.Count - 1
                ' Each item draws itself into both handles through its DisplayC, after PrmReset
                ' has refreshed the view blocks.
                item(i).DisplayC(mg, sg, tp)
            Next
            en = Environment.TickCount
            tm = en - st
            tm = tm
        End Sub

        ''' <summary>
        ''' A handle equal to Nothing (IntPtr.Zero) skips that view. The Vcc, Gnd and NC items take
        ''' the matching parameter block, while the PS item takes 0 for the main view and 1 for the
        ''' zoom view.
        ''' </summary>
        Public Sub DrawItemPins(ByVal mg As IntPtr, ByVal sg As IntPtr, Optional ByVal tp As Integer = 0)
            PrmReset()
            If Not itemVcc Is Nothing Then
                If mg <> Nothing Then
                    itemVcc.Display(mg, M_PRM, tp)
                End If
                If sg <> Nothing Then
                    itemVcc.Display(sg, S_PRM, tp)
                End If
            End If
            If Not itemGnd Is Nothing Then
                If mg <> Nothing Then
                    itemGnd.Display(mg, M_PRM, tp)
                End If
                If sg <> Nothing Then
                    itemGnd.Display(sg, S_PRM, tp)
                End If
            End If
            If Not itemNC Is Nothing Then
                If mg <> Nothing Then
                    itemNC.Display(mg, M_PRM, tp)
                End If
                If sg <> Nothing Then
                    itemNC.Display(sg, S_PRM, tp)
                End If
            End If
            If Not itemPS Is Nothing Then
                If mg <> Nothing Then
                    itemPS.Display(mg, tp, 0)
                End If
                If sg <> Nothing Then
                    itemPS.Display(sg, tp, 1)
                End If
            End If
        End Sub

        Public Function NetComp(ByVal ct As Integer) As Boolean
            ' True when the collection holds more than ct nets; with ct = 0 it tells whether any
            ' net is present.
            If NetCount > ct Then
                Return True
            End If
            Return False
        End Function

        ''説明:ネット配列から引数のあるMODEにおいてのネットのみを表示する。
        ''戻り値: <param name="md">表示モードを指定する:5=AC,0=Layer,2=AncedLayer</param>
        Public Sub DispNets(ByVal Rats() As RatsNest_MODULE.RatsNest, ByVal md As Integer, ByVal sx As Integer, ByVal ex As Integer)
            Dim i As Integer
            Dim net As DispNet
            Dim net2 As DispNet
            Dim fnd As Integer
            Dim fnd2 As Integer

            ' Only entries sx to ex inclusive with fg = 1 are used. Modes 0, 2, 3 and 5 add each
            ' net that DelCheck reports as -1, so a net already present is not added twice. Any
            ' other mode removes the entry at the index DelCheck returns. NetCount follows each
            ' add and removal.
            If md = 0 Or md = 2 Or md = 3 Or md = 5 Then
                For i = sx To ex
                    If Rats(i).fg = 1 Then
                        net = New DispNet(Rats(i))
                        fnd = DelCheck(net)
                        If fnd = -1 Then
                            item.Add(net)
                            NetCount += 1
                        End If
                    End If
                Next
            Else
                For i = sx To ex
                    If Rats(i).fg = 1 Then
                        net2 = New DispNet(Rats(i))
                        fnd2 = DelCheck(net2)
                        If fnd2 <> -1 Then
                            item.RemoveAt(fnd2)
                            NetCount -= 1
                        End If
                    End If
                Next
            End If
        End Sub

        Public Sub DrawItemVB()
            Dim it As DispItem
            Dim hit As DispItem
            Dim et As Integer
            Dim st As Integer

            st = Environment.TickCount()
            ' Main items are drawn first and holes after them.
            For Each it In item
                it.DisplayVB()
            Next
            For Each hit In itemHole
                hit.DisplayVB()
            Next
            et = Environment.TickCount()
        End Sub

        Public Sub ALDelete()
            Dim i As Integer

            ' Every removal loop in this class runs backwards, so RemoveAt shifts only entries
            ' that were already visited.
            For i = item.Count - 1 To 0 Step -1
                ' Removes lines and arcs whatever their Del flags, unlike LineDelete and
                ' ArcDelete.
                If item(i).EqualType(DispType.DispLine) OrElse item(i).EqualType(DispType.DispArc) Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub
        Public Sub NetsDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispNet) Then
                    item.RemoveAt(i)
                End If
            Next
            ' All nets are gone, so the count restarts at zero.
            NetCount = 0
        End Sub
        Public Sub LineDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispLine) Then
                    ' A single line is removed only when its Del flag is set; DispLines entries
                    ' are always removed.
                    If CType(item(i), DispCollection.DispLine).Del = True Then '削除フラグが立っている(立ものと判断)
                        item.RemoveAt(i)
                    End If
                ElseIf item(i).EqualType(DispType.DispLines) Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub

        Public Sub RectangleDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispRectangle) Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub

        Public Sub ArcDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispArc) Then
                    ' Only arcs with Del set are removed; the rest stay in the list.
                    If CType(item(i), DispCollection.DispArc).Del = True Then '削除フラグが立っている(立ものと判断)
                        item.RemoveAt(i)
                    End If
                End If
            Next
        End Sub

        Public Sub VGDelete()
            ' Both single-item slots are emptied, so DrawItemPins skips them until they are set
            ' again.
            If Not itemVcc Is Nothing Then
                itemVcc = Nothing
            End If
            If Not itemGnd Is Nothing Then
                itemGnd = Nothing
            End If
        End Sub
        Public Sub NCDelete()
            If Not itemNC Is Nothing Then
                itemNC = Nothing
            End If
        End Sub
        Public Sub PSDelete()
            If Not itemPS Is Nothing Then
                itemPS = Nothing
            End If
        End Sub
        Public Sub HoleDelete()
            itemHole.Clear()
        End Sub
        Private Sub PointDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispPoint) Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub
        Private Sub WakuDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).EqualType(DispType.DispBox) Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Keeps entries with ID "LayerMode" and lowers NetCount for each net removed, so NetComp
        ''' stays correct.
        ''' </summary>
        Private Sub ItemClean()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                If item(i).ID = "LayerMode" Then
                    Continue For
                End If
                If item(i).EqualType(DispType.DispNet) Then NetCount -= 1
                item.RemoveAt(i)
            Next
        End Sub

        Private Sub NetNotDelete()
            Dim i As Integer

            For i = item.Count - 1 To 0 Step -1
                ' Nets and LayerMode entries stay, so NetCount needs no change here.
                If Not item(i).EqualType(DispType.DispNet) And Not item(i).ID = "LayerMode" Then
                    item.RemoveAt(i)
                End If
            Next
        End Sub

        Public Sub ResetBox()
            ' Removes every DispBox entry, whatever its flags.
            WakuDelete()
        End Sub

        Public Sub AddSurface(ByVal name As String, ByVal pts() As PointF, ByVal c As Color)
            ' The points are cloned, and PointF is a value type, so later changes to the caller's
            ' array do not alter the stored surface. Each surface gets its own Pen of colour c.
            Dim sf As New WDispSurface(name, CType(pts.Clone(), PointF()), New Pen(c))
            item.Add(sf)
        End Sub

    End Class
#End Region
End Class
