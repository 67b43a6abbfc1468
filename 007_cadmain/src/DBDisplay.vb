' Draws the board view into two off-screen buffers, one for the main panel and one for the zoom
' panel, and then flushes them to screen. Each pass first calls a Setting overload, which
' reinitializes both buffers and binds only the targets it is given. Drawing then goes through the
' buffers' Graphics, or through native calls that take device contexts between SetHdc and
' ReleaseHdc, and Render flushes both buffers at the end. Display does the full pass and then
' hands off to DisplayAfter, which rebuilds the buffers from the panels' background images and
' adds overlays. A mode number of 1 selects the main panel only, 2 the zoom panel only, and 3
' both.
Imports Common
Imports DataSetLibrary

Partial Public Class DBDisplay
    ''' <summary>
    ''' Main-panel buffer. Every Setting call reinitializes it, and when Setting gets no main target
    ''' the buffer gets no size or graphics, so only the selected panels are drawn.
    ''' </summary>
    Dim MainGraphics As New Buffer
    Dim SubGraphics As New Buffer

    'View-Transparent Property
    '---------------------------------------------
    Dim prm As DspAll
    'Safe Display
    '---------------------------------------------
    Public SafeDraw As Boolean = True

    'AfterDrawItem
    '---------------------------------------------
    Public AfterDraw As New DBDisplay.DispCollection

    ''' <summary>
    ''' Toggled by DispDebug(Mode) and read by DispDebug() to pick which diagnostic overlay to draw.
    ''' </summary>
    Private dbg_mode As DebugMode

    Private Declare Auto Function GetPixel Lib "gdi32" (ByVal Hdc As Integer, ByVal X As Integer, ByVal Y As Integer) As Integer
    Private Declare Auto Function SetPixel Lib "gdi32" (ByVal Hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal Color As Integer) As Boolean
    Private Declare Ansi Function PICK_DSP Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As Structures_MODULE.DspDrc2, ByVal F As Integer) As Integer

    ''' <summary>
    ''' Sizes each buffer from the panel's Width and Height. Both buffers are reset even when only
    ''' one target is given.
    ''' </summary>
    Private Sub Setting(ByRef MainG As Common.PanelGraphics, ByRef SubG As Common.PanelGraphics)
        MainGraphics.Initialize()
        SubGraphics.Initialize()
        If Not MainG Is Nothing Then
            MainGraphics.SetSize(MainG.Width, MainG.Height)
            MainGraphics.SetGraphics(MainG.MyGraphics)
        End If
        If Not SubG Is Nothing Then
            SubGraphics.SetSize(SubG.Width, SubG.Height)
            SubGraphics.SetGraphics(SubG.MyGraphics)
        End If
    End Sub
    ''' <summary>
    ''' Takes the size from VisibleClipBounds, so a clipped Graphics gives a smaller buffer;
    ''' DisplayAfter modes 4 and 5 call ResetClip before calling this for that reason.
    ''' </summary>
    Private Sub Setting(ByRef MainG As System.Drawing.Graphics, ByRef SubG As System.Drawing.Graphics)
        MainGraphics.Initialize()
        SubGraphics.Initialize()
        If Not MainG Is Nothing Then
            MainGraphics.SetSize(MainG.VisibleClipBounds.Width, MainG.VisibleClipBounds.Height)
            MainGraphics.SetGraphics(MainG)
        End If
        If Not SubG Is Nothing Then
            SubGraphics.SetSize(SubG.VisibleClipBounds.Width, SubG.VisibleClipBounds.Height)
            SubGraphics.SetGraphics(SubG)
        End If
    End Sub
    Private Sub Background(ByVal col As System.Drawing.Color)
        MainGraphics.BufferClear(col)
        SubGraphics.BufferClear(col)
    End Sub
    Private Sub Render()
        MainGraphics.Render()
        SubGraphics.Render()
    End Sub
    ''' <summary>
    ''' mainHdc and subHdc are only used between SetHdc and ReleaseHdc; every native draw call in
    ''' this class is bracketed by this pair.
    ''' </summary>
    Private Sub SetHdc()
        MainGraphics.SetHdc()
        SubGraphics.SetHdc()
    End Sub
    Private Sub ReleaseHdc()
        MainGraphics.Release()
        SubGraphics.Release()
    End Sub
    Private Function mainHdc() As IntPtr
        Return MainGraphics.GetHdc
    End Function
    Private Function subHdc() As IntPtr
        Return SubGraphics.GetHdc()
    End Function

#Region "dummy"
    Public Sub DispDebug(ByVal Mode As Integer)
        ' VB's / gives a Double that is rounded to the enum with banker's rounding. For example
        ' Mode 25 gives 2.5, which becomes 2, and Mode 35 gives 3.5, which becomes 4.
        Dim m As DebugMode = Mode / 10
        ' Selecting the mode that is already active switches debugging off, so each call toggles.
        If dbg_mode = m Then
            dbg_mode = DebugMode.None '2011/04/07 ê≥ëŒâû ÉÇÅ[Éhèâä˙âª ÇŸÇÒÇ≠Åç
        Else
            dbg_mode = m
        End If
    End Sub
    Public Sub DispDebug()
        Select Case dbg_mode
            '-add('11.04.08)Åõ »ò≈Ωµ«›∏ÿÇ…çáÇÌÇπÇÈÇÊÇ§àÿì]è˛ïÒï\é¶
            Case DebugMode.DispPick
                Me.DispPck(QBColor(14))
            Case DebugMode.DispMap
                Me.DispMap(QBColor(14), 0, 0, 13)
            Case DebugMode.DispNoPrt
                Me.DispMap(QBColor(14), 5, 0, 13)
            Case DebugMode.DispNoPtn
                Me.DispMap(QBColor(14), 6, 0, 13)
            Case DebugMode.DispNoVia
                Me.DispMap(QBColor(14), 7, 0, 13)
            Case DebugMode.DispPrtBdr
                Me.DispMap(QBColor(14), 8, 0, 13)
            Case DebugMode.DispBach
                Me.DispMap(QBColor(14), 1, 0, 13)
            Case DebugMode.DispViaDbl
                Me.DispMap(QBColor(14), 4, 0, 13)
                '++++++++++++++++++++++++++++++++++++++++++++++++Åõ
        End Select
    End Sub
#End Region
#Region "Display"
    ''' <summary>
    ''' With SafeDraw at its default True nothing is drawn, and errors are skipped by On Error
    ''' Resume Next. The early exits leave the screen unchanged. tp 2 skips the buffer rebuild and
    ''' only redraws overlays.
    ''' </summary>
    Public Sub Display(ByVal mode As Short, Optional ByVal tp As Short = 0)
        'Safe Draw
        On Error Resume Next
        ' wkPUB holds a copy of WW(0).R(0..21). WW(0) is replaced below, and those values are
        ' copied back near the end of the pass.
        Dim wkPUB As New PUB
        wkPUB.Initialize()
        '------------------------------------------------
        If SafeDraw Then Exit Sub
        '------------------------------------------------
        If FilePackage.FileLyoutModule.BRD_PRT = 2 Then
            ' A BRD_PRT of 2 draws only when GBER_IN_SW is nonzero.
            If FilePackage.FileLyoutModule.GBER_IN_SW = 0 Then Exit Sub
        End If
        If FilePackage.FileLyoutModule.MENU_code = 0 Or FilePackage.FileLyoutModule.MENU_code = 34 Then Exit Sub
        If FilePackage.FileLyoutModule.MENU_code = 1 Then Exit Sub
        If FilePackage.FileLyoutModule.MENU_code = 5 Then Exit Sub
        '2012/10/25
        If DataSet.ActiveBoardFile Is Nothing Or FilePackage.FileLyoutModule.B_FILE_NAME = "" Then
            Exit Sub
        End If
        ' Mode 3 falls back to main-only when the zoom panel is off or M_MONI_SW is 2.
        If mode = 3 And ZOOMSW = 0 Then mode = 1

        If mode = 3 And FilePackage.FileLyoutModule.M_MONI_SW = 2 Then mode = 1

        '05/13----------------------------------------------------------
        If tp <> 2 Then

            ' This block runs only when tp is not 2. With tp 2 the grids and marks below go to
            ' whatever buffers the previous Setting left.
            Call DrawFragClear()

            ' An empty after-draw list clears the drag flag, so no drag state outlives its items.
            If AfterDraw.Length = 0 And DRAG_FF_SW = 1 Then
                DRAG_FF_SW = 0
            End If

            Disp_flg = True

            Select Case mode
                Case 1 : Setting(work_dw.P1CG, Nothing)
                Case 2 : Setting(Nothing, work_dw.ZOOM.P1CG)
                Case 3 : Setting(work_dw.P1CG, work_dw.ZOOM.P1CG)
                ' An unknown mode exits here, before WIN_MODE_BACK(0), so the later
                ' WIN_MODE_BACK(1) is never reached unmatched.
                Case Else : Exit Sub
            End Select

            '20011.09.15 à»â∫í«â¡
            WIN_MODE_BACK(0)
            Dim i As Integer
            For i = 0 To 21
                wkPUB.R(i) = WW(0).R(i)
            Next
            WW(0) = PUBcreater.CreateForDisplayAll(mode, FilePackage.FileLyoutModule.REF_SIZE, FilePackage.FileLyoutModule.REF_TYPE, FilePackage.FileLyoutModule.COC_SIZE, FilePackage.FileLyoutModule.COC_TYPE)

            ' prm is filled from the freshly created WW(0) and passed to the full-redraw native
            ' call.
            WW(0).toDspAll(prm)
            SetHdc()

            ' A full redraw from prm runs when tp is 0 or BRD_PRT is 2. Otherwise the scroll
            ' variant receives the whole WW array.
            If tp = 0 Or FilePackage.FileLyoutModule.BRD_PRT = 2 Then
                DataSet.Instance.CppFacade.CppDispTfdata(mainHdc(), subHdc(), prm)
            Else
                DataSet.Instance.CppFacade.CppDispScroll(mainHdc(), subHdc(), WW)
            End If

            ' Pins are drawn while the device contexts are still held, before ReleaseHdc.
            AfterDraw.DrawItemPins(mainHdc(), subHdc(), tp)
            ReleaseHdc()
        End If

        '2012/10/22
        If FilePackage.FileLyoutModule.BRD_PRT = 0 Then
            ' Background images are drawn only when BRD_PRT is 0, after the native drawing, so
            ' they lie over it.
            DrawImage()
        End If
        ' With tp 2, mode is never checked against 1 to 3, so any value other than 1 or 2 draws
        ' both grids.
        If mode = 1 Then
            Call DISP_MAINGRID()
        ElseIf mode = 2 Then
            Call DISP_SUBGRID()
        Else
            Call DISP_MAINGRID()
            Call DISP_SUBGRID()
        End If
        Call JYUJI_MOVE()
        '2011y7y12 ägëÂ·›∏ÿÇÕï`âÊÇªÇÒÇΩÅi·›∏ÿÛ∞ºÆﬁÇæÇØÇÃÇ‚Ç¬Ç¡Ç¬ÇØÅj
        '·›∏ÿÇÕÇΩÇÒÇ…èàóùÇÃ°Øºƒﬁﬁ›Çæ
        Call DISP_GENTEN()
        KYUSYU_TEN_DISP()
        '2011/08/11
        If FilePackage.FileLyoutModule.BRD_PRT = 0 Then
            DISP_KIZYUN_BD()
            DISP_KIZYUN_NC()
        Else
            DISP_TCN_NO(0)
            DISP_KIZYUN(MountP(0, FilePackage.BoadFileModule.SURFACE), MountP(1, FilePackage.BoadFileModule.SURFACE), 15790320, 1)
            DISP_KIZYUN(HAICHI(0, FilePackage.BoadFileModule.SURFACE), HAICHI(1, FilePackage.BoadFileModule.SURFACE), 16711680, 2)
        End If

        '20011.09.20
        MLINE_DATA_DISP()

        Call Disp_Parts_Mark()

        '05/13------------------------
        work_dw.GCursor.HasDisplaied = False

        Call RubberRefresh()

        '20011.09.15 à»â∫í«â¡
        If tp <> 2 Then
            ' Restores the saved R values into the new WW(0). This is skipped for tp 2, because
            ' nothing was saved or replaced then.
            For i As Integer = 0 To 21
                WW(0).R(i) = wkPUB.R(i)
            Next
        End If
        If ParaFlg = True Then
            Call Dsp_WKArea(2, 0)
        End If
        WIN_MODE_BACK(1)
        '---------------------------

        Call Render()
        ' DisplayAfter calls Setting again with CreateGraphics targets, so the buffers used above
        ' are not reused after Render.
        Call DisplayAfter(mode, tp)

    End Sub

    ' **********************************************************
    '       ÉCÉÅÅ[ÉWéÊç⁄Ç›
    ' **********************************************************
    Private Sub DrawImage()
        ' Only items with View set are drawn. Later items are drawn over earlier ones in list
        ' order.
        For Each item As ImageParam In Image_Datas
            If item.View Then
                ' A visible item without an image is skipped; later items are still drawn.
                If item.Image Is Nothing Then Continue For

                'Gray
                Dim colormat As New Imaging.ColorMatrix
                '\ÉeÅ[ÉuÉãåüçı
                colormat.Matrix00 = 1.0 '2020.02.07
                colormat.Matrix11 = 1.0
                colormat.Matrix22 = 1.0
                '2012/10/22
                '\Alpha
                colormat.Matrix33 = item.A / 100
                ' Matrix33, set just above, scales alpha by A percent; for example, A of 40 gives
                ' 0.4 opacity.
                colormat.Matrix44 = 1.0
                ' Gray sets each output channel to the same weighted sum of red, green and blue,
                ' and the three weights add up to 1.
                If item.Gray Then
                    colormat.Matrix00 = 0.3086
                    colormat.Matrix01 = colormat.Matrix00
                    colormat.Matrix02 = colormat.Matrix00
                    colormat.Matrix10 = 0.6094
                    colormat.Matrix11 = colormat.Matrix10
                    colormat.Matrix12 = colormat.Matrix10
                    colormat.Matrix20 = 0.082
                    colormat.Matrix21 = colormat.Matrix20
                    colormat.Matrix22 = colormat.Matrix20
                End If
                Dim attr As New Imaging.ImageAttributes
                attr.SetColorMatrix(colormat)
                Dim X, Y, W, H As Single

                ' The position is the TF_IX(278) reference point plus the item's offset, in board
                ' units.
                X = FilePackage.BoadFileModule.TF_IX(278).KGX + item.X
                Y = FilePackage.BoadFileModule.TF_IX(278).KGY + item.Y
                ' Pixels divided by dots per millimetre give millimetres; for example, 600 pixels
                ' at 300 dpi give 600 / 11.81, about 50.8.
                W = (item.Image.Width) / (item.Image.HorizontalResolution / 25.4)
                H = (item.Image.Height) / (item.Image.VerticalResolution / 25.4)


                ' Zoom is a percentage, so 50 halves both sides before they are converted to
                ' pixels.
                W *= item.Zoom / 100.0F
                H *= item.Zoom / 100.0F
                W = work_dw.P1Graphics.ToPixelsRadius(W)
                H = work_dw.P1Graphics.ToPixelsRadius(H)
                Dim pt(0) As PointF
                pt(0) = New PointF(X, Y)
                work_dw.P1Graphics.ToPixelsPoints(pt)

                X = pt(0).X

                ' Pixel Y grows downward, so subtracting H turns the converted anchor into the top
                ' edge of the image.
                Y = pt(0).Y - H

                ' A mirror moves the origin to the far edge and negates the size, which flips the
                ' parallelogram that DrawImage receives.
                If item.MirX Then
                    X += W
                    W = -W
                End If
                If item.MirY Then
                    Y += H
                    H = -H
                End If

                Dim Destination() As PointF
                ' GetDestination negates its angle again, so the angle it converts equals
                ' item.Rotate.
                Destination = GetDestination(X, Y, W, H, -item.Rotate)

                ' The whole source bitmap is mapped onto the rotated parallelogram, with the
                ' colour matrix applied.
                MainGraphics.BufferGraphics.DrawImage(item.Image, Destination, New Rectangle(0, 0, item.Image.Width, item.Image.Height), GraphicsUnit.Pixel, attr)

            End If
        Next
    End Sub


    ''' <summary>
    ''' Negates y and yc so the rotation works in a y-up frame, then negates the result back. With
    ''' theta 0 this gives xp = x and yp = y.
    ''' </summary>
    Private Sub rotation2D(ByRef xp As Double, ByRef yp As Double, ByVal x As Double, ByVal y As Double, ByVal xc As Double, ByVal yc As Double, ByVal theta As Double)
        y = -y : yc = -yc
        xp = ((x - xc) * Math.Cos(theta)) - ((y - yc) * Math.Sin(theta)) + xc
        yp = -1 * ((((x - xc) * Math.Sin(theta)) + ((y - yc) * Math.Cos(theta))) + yc)
    End Sub

    ''' <summary>
    ''' DrawImage with three points takes them as upper-left, upper-right and lower-left. The fourth
    ''' corner is implied by the other three.
    ''' </summary>
    Private Function GetDestination(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal d As Single) As PointF()
        Dim D1, D2, D3 As New System.Drawing.PointF
        d = UnitUtility.ToRadian(-d)
        Dim d1_x, d1_y, d2_x, d2_y, d3_x, d3_y As Single
        Dim rect As New RectangleF(X, Y, W, H)
        ' The pivot is the right edge and the top edge in pixel space, whatever the sign of W or
        ' H, so mirrored images rotate about the same corner.
        Dim xc = Math.Max(X, X + W)
        Dim yc = Math.Min(Y, Y + H)

        rotation2D(d1_x, d1_y, X, Y, xc, yc, d)
        rotation2D(d2_x, d2_y, X + W, Y, xc, yc, d)
        rotation2D(d3_x, d3_y, X, Y + H, xc, yc, d)


        D1 = New PointF(d1_x, d1_y)
        D2 = New PointF(d2_x, d2_y)
        D3 = New PointF(d3_x, d3_y)

        Return {D1, D2, D3}
    End Function

    ''' <summary>
    ''' Rebuilds the buffers on fresh CreateGraphics targets from the panels' background images,
    ''' adds overlays, then renders. Modes 4 and 5 draw into the caller's g instead, which must not
    ''' be Nothing, because ResetClip is called on it directly.
    ''' </summary>
    Public Sub DisplayAfter(ByVal mode As Short, Optional ByVal tp As Short = 0, Optional ByRef g As Graphics = Nothing, Optional ByVal Save As Boolean = False)
        Select Case mode
            Case 1
                Setting(work_dw.P1.CreateGraphics, Nothing)

                '2012/10/23
                If Back_Color = 0 Then
                    ' Back_Color 0 copies the background unchanged. Otherwise black pixels are
                    ' remapped to yellow as the image is copied.
                    MainGraphics.BufferGraphics.DrawImage(work_dw.P1.BackgroundImage, New Point(0, 0))
                Else

                    Dim cm(0) As System.Drawing.Imaging.ColorMap
                    cm(0) = New System.Drawing.Imaging.ColorMap
                    With cm(0)
                        .NewColor = System.Drawing.Color.Yellow
                        .OldColor = System.Drawing.Color.Black
                    End With
                    Dim imageAttr As New System.Drawing.Imaging.ImageAttributes
                    imageAttr.SetRemapTable(cm)
                    MainGraphics.BufferGraphics.DrawImage(work_dw.P1.BackgroundImage, New Rectangle(0, 0, work_dw.P1.Width, work_dw.P1.Height), 0, 0, work_dw.P1.Width, work_dw.P1.Height, GraphicsUnit.Pixel, imageAttr)
                End If

            Case 2
                Setting(Nothing, work_dw.ZOOM.p1.CreateGraphics)
                SubGraphics.BufferGraphics.DrawImage(work_dw.ZOOM.p1.BackgroundImage, New Point(0, 0))
            Case 3
                Setting(work_dw.P1.CreateGraphics, work_dw.ZOOM.p1.CreateGraphics)
                MainGraphics.BufferGraphics.DrawImage(work_dw.P1.BackgroundImage, New Point(0, 0))
                SubGraphics.BufferGraphics.DrawImage(work_dw.ZOOM.p1.BackgroundImage, New Point(0, 0))
            Case 4
                g.ResetClip()
                Setting(g, Nothing)
                MainGraphics.BufferGraphics.DrawImage(work_dw.P1.BackgroundImage, New Point(0, 0))
            Case 5
                g.ResetClip()
                Setting(Nothing, g)
                SubGraphics.BufferGraphics.DrawImage(work_dw.ZOOM.p1.BackgroundImage, New Point(0, 0))
            Case Else : Exit Sub
        End Select
        ' After-draw items go through device contexts. The rectangle, target, mask and DrawItemVB
        ' overlays below use the buffer Graphics after release.
        SetHdc()
        '----------------------------------------------------
        AfterDraw.DrawItem(mainHdc(), subHdc(), tp)
        '---------------------------------------------------
        ReleaseHdc()
        '------------------------------------------------
        If Draw_XY.flg Then
            ' The rubber-band rectangle appears on the zoom panel only while ZOOMSW is set.
            DispRectangle(MainGraphics.BufferGraphics, Draw_XY.x1, Draw_XY.y1, Draw_XY.x2, Draw_XY.y2, Pens.White)
            If ZOOMSW Then
                DispRectangle(SubGraphics.BufferGraphics, Draw_XY.x1, Draw_XY.y1, Draw_XY.x2, Draw_XY.y2, Pens.White, True)
            End If
        End If
        '------------------------------------------------
        '2011y5y24 «„›…ê›Ωwíu
        If FilePackage.SubFileLyoutModule.Config.SysVal.SUCTION Then
            ' The suction target is drawn only when the config enables suction and a position has
            ' been set.
            If Suction_XY.Flg Then
                DrawTarget(MainGraphics.BufferGraphics, Suction_XY.CX, Suction_XY.CY, Color.Red)
                If ZOOMSW Then
                    DrawTarget(SubGraphics.BufferGraphics, Suction_XY.CX, Suction_XY.CY, Color.Red, True)
                End If
            End If
        End If
        '------------------------------------------------
        Call TP_DISP_SQUARE()
        '------------------------------------------------
        Call AfterDraw.DrawItemVB()
        ''2019/11/27Ç±Ç±Ç≆
        If Mask_View Then
            ' Mask_Draw True shades everything except the polygons, because each one is cut out of
            ' a full-buffer region. False shades only the union of the polygons, starting from an
            ' empty region.
            If Mask_Draw Then
                Dim reg As Region
                reg = New Region(New Rectangle(0, 0, MainGraphics.BufferGraphics.ClipBounds.Width, MainGraphics.BufferGraphics.ClipBounds.Height))
                For Each item In Mask_Data
                    Dim Temp As PointF()
                    Dim path As New Drawing2D.GraphicsPath

                    ' The clone keeps Mask_Data in board units, because ToPixelsPoints converts
                    ' the array in place.
                    Temp = item.Clone
                    work_dw.P1Graphics.ToPixelsPoints(Temp)
                    path.StartFigure()
                    path.AddLines(Temp)
                    path.CloseFigure()
                    reg.Exclude(path)
                    path.Dispose()
                Next

                Using fillBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(200, 128, 128, 128))
                    MainGraphics.BufferGraphics.FillRegion(fillBrush, reg)
                End Using
                reg.Dispose()
            Else
                Dim reg As New Region(New Rectangle(0, 0, 0, 0))
                For Each item In Mask_Data
                    Dim Temp As PointF()
                    Dim path As New Drawing2D.GraphicsPath

                    Temp = item.Clone
                    work_dw.P1Graphics.ToPixelsPoints(Temp)
                    path.StartFigure()
                    path.AddLines(Temp)
                    path.CloseFigure()
                    reg.Union(path)
                    path.Dispose()
                Next

                Using fillBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(200, 128, 128, 128))
                    MainGraphics.BufferGraphics.FillRegion(fillBrush, reg)
                End Using
                reg.Dispose()
            End If
        End If
        '-------------------------------------------------------------
        Call Render()
    End Sub


#End Region
    ''' <summary>
    ''' The sub grid is drawn only when ZOOMSW equals -1, the value of VB True.
    ''' </summary>
    Public Sub DisplayAllGrid() '2019/04/07
        Call DISP_MAINGRID()
        If ZOOMSW = -1 Then Call DISP_SUBGRID()
    End Sub

    Public Sub DisplayMini(ByRef mainPanel As PanelGraphics, ByRef wkPub() As PUB)
        ' Sets R(15) to 1 and binds the main buffer only. Nothing is drawn or rendered here.
        wkPub(0).R(15) = 1
        Setting(mainPanel, Nothing)
    End Sub

    Public Sub DisplayComp(ByRef mainPanel As PanelGraphics, ByRef wkPub() As PUB)
        ' The same as DisplayMini, but it sets R(15) to 2 and binds the panel as the sub buffer.
        wkPub(0).R(15) = 2
        Setting(Nothing, mainPanel)
    End Sub
    '---------------------------------------------
    Public Sub DisplayGrid(ByRef prm As DspGrid)
        '---------------------------------------------
        SetHdc()
        ' A failing grid call is swallowed, so ReleaseHdc always runs afterwards.
        Try
            Declare_Nclstd.DISP_GRID(mainHdc(), prm)
        Catch ex As Exception
        End Try
        ReleaseHdc()

    End Sub
    '---------------------------------------------
    Public Sub DisplayBlock(ByRef mg As Common.PanelGraphics, ByRef sg As Common.PanelGraphics, ByRef prm As Common.DspData, ByRef rec() As Common.RecTbl, ByVal x As Double, ByVal y As Double)
        '---------------------------------------------
        Dim mdc As IntPtr = IntPtr.Zero, sdc As IntPtr = IntPtr.Zero
        ' The native block call takes an array, so the single prm is wrapped in a one-element
        ' array.
        Dim dp(0) As Common.DspData

        If Not mg Is Nothing Then
            ' A missing panel leaves its handle at IntPtr.Zero. Only handles that were actually
            ' taken are released, even if the native call fails.
            mdc = mg.MyGraphics.GetHdc()
        End If
        If Not sg Is Nothing Then
            sdc = sg.MyGraphics.GetHdc()
        End If
        Try
            dp(0) = prm
            DataSet.Instance.CppFacade.CppDispBlock(mdc, sdc, dp, rec, x, y)
        Catch ex As Exception
        End Try
        If mdc <> IntPtr.Zero Then mg.MyGraphics.ReleaseHdc(mdc)
        If sdc <> IntPtr.Zero Then sg.MyGraphics.ReleaseHdc(sdc)
    End Sub

    ''' <summary>
    ''' The caller owns both device contexts, which are neither taken nor released here. Exceptions
    ''' are swallowed, so a failed draw leaves no trace.
    ''' </summary>
    Public Sub DisplayBlock(ByRef lmainHdc As IntPtr, ByRef lsubHdc As IntPtr, ByRef prm As Common.DspData, ByRef rec() As Common.RecTbl, ByVal x As Double, ByVal y As Double, ByVal del As Short)
        Try
            Dim dp(0) As Common.DspData
            dp(0) = prm

            ' A nonzero del passes the arrays. Zero passes only prm and rec(0), so rec must hold
            ' at least one element.
            If del <> 0 Then
                DataSet.Instance.CppFacade.CppDispBlock(lmainHdc, lsubHdc, dp, rec, x, y)
            Else
                DataSet.Instance.CppFacade.CppDispBlock2(lmainHdc, lsubHdc, dp(0), rec(0), x, y)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
