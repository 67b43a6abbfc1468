' Shows a small overview window of the whole layout, with the `box` control marking the region the
' main view currently shows (`MX1`..`MX2`, `MY1`..`MY2` inside `X_MIN`..`X_MAX`,
' `Y_MIN`..`Y_MAX`). The user can drag a rubber-band rectangle to pick a new region, which sets
' `ViewPoint` and `BAI`. The user can also drag the box or right-click to pan the view, and the
' wheel zooms. `START_FORM` does all layout and is reached from load, visibility changes and two
' timers, so that resize and redraw requests run later as one pass. The shared field `drg` carries
' the mouse state between the down and move handlers. Closing only hides the window and stores its
' bounds in the `MniWin*` globals for the next show.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class mini
	Inherits Common.HasPanelGraphics
	
	''' <summary>
	''' Mouse position where a box drag began; together with `BX`/`BY`, the box position at that
	''' moment, it lets `MouseMoveMain` move the box by the mouse offset.
	''' </summary>
	Dim dx As Single
	Dim dy As Single
	Dim BX, BY As Single
	''' <summary>
	''' Client width taken at layout time and passed to `CreateForDisplayMini`.
	''' </summary>
	Dim MINI_W As Single
	''' <summary>
	''' Stays 0 until `START_FORM` has laid out the window, and `GAIKEI_DISP` draws nothing while it
	''' is 0.
	''' </summary>
	Dim disp_sw As Short
	''' <summary>
	''' Set by the first `Resize` and cleared after `Timer2` has redone the layout, so a burst of
	''' resize events gives a single relayout.
	''' </summary>
	Dim rsflg As Boolean
	''' <summary>
	''' Mouse state: 0 is idle, 1 is a rubber-band rectangle in progress, 2 is dragging the box.
	''' </summary>
	Dim drg As Short
	''' <summary>
	''' `x0`,`y0` is the fixed corner of the rubber band, and `cux`,`cuy` is the opposite corner as
	''' last drawn, kept so the XOR outline can be erased.
	''' </summary>
	Dim x0, y0, cux, cuy As Single
	''' <summary>
	''' `svh` holds the window height after the last relayout; `START_FORM` compares against it to
	''' decide whether to fit the picture by width or by height.
	''' </summary>
	Dim svw, svt, svl, svh As Single
	
	''' <summary>
	''' Passes direction keys to the shared `key_in_proc` with no modifier bits.
	''' </summary>
	Protected Overrides Sub DirectionKey(ByVal keyData As System.Windows.Forms.Keys)
		key_in_proc(keyData, 0)
	End Sub
	
	''' <summary>
	''' Records the bounds and hides the window; the close is cancelled unless the owner form is
	''' closing, so the same instance can be shown again.
	''' </summary>
	Private Sub mini_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        mini_win_ON(13) = ShowStatus.Hide
		MniWinT = Me.Top
		MniWinL = Me.Left
		MniWinW = Me.Width
		MniWinH = Me.Height
		
		If UnloadMode = System.Windows.Forms.CloseReason.FormOwnerClosing Then 
			Cancel = 0
		Else
			Cancel = 1
		End If
		
		Me.Hide()
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub mini_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' The modifier flags of `KeyData` sit above bit 16, so integer division by `&H10000` gives
		' Shift=1, Control=2 and Alt=4.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		key_in_proc(KeyCode, Shift)
	End Sub
	
	Private Sub mini_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Wheel input is ignored while a smooth or grip scroll is running.
        If CScroll_Module.SmoothScroller.IsScrolling Then Exit Sub
		If CScroll_Module.GripScroller.IsScrolling Then Exit Sub
		
        If SubFileLyoutModule.Config.Custom.CenterZoom = 1 Then
			
			Dim lastViewPoint As New PointF(99999.0F, 99999.0F)
            FileLyoutModule.ViewPoint = lastViewPoint
        End If

        work_dw.RP_SourceReDraw = True
        ' Wheel toward the user divides `BAI` by `WheelValue` and away multiplies it; for example,
        ' `BAI` 4 with `WheelValue` 2 becomes 2 or 8.
        If eventArgs.Delta < 0 Then
			
			ZOOM_Proc(CSng(FileLyoutModule.BAI / SubFileLyoutModule.Config.Custom.WheelValue), True)
		Else
			
			ZOOM_Proc(CSng(FileLyoutModule.BAI * SubFileLyoutModule.Config.Custom.WheelValue), True)
		End If
		
		work_dw.RefreshPicture(0, True)
	End Sub
	
	''' <summary>
	''' Draws the miniature. Layers 1 to 299 with `Flg`=1 and `L_ZOK` 1 or 23 are recoloured to
	''' `QBColor(14)` with `KASI` 0, and every other layer gets flag 0 and `KASI` 1. The saved
	''' values are restored afterwards. Index 0 is left untouched.
	''' </summary>
	Private Sub GAIKEI_DISP()
		Dim TCOL(299) As Integer
		Dim TKA(299) As Byte
		Dim TFLG(299) As Short
		Dim i As Short
		
		If disp_sw = 0 Then Exit Sub
		With P1Graphics
			' `Y_MAX` is given as the top, so user Y increases upward on screen.
			.Scale(FileLyoutModule.X_MIN, FileLyoutModule.Y_MAX, FileLyoutModule.X_MAX, FileLyoutModule.Y_MIN, Vb6ScaleMode.ScaleUser)
		End With
		For i = 1 To 299
			TFLG(i) = TF_IX(i).Flg
			TKA(i) = TF_IX(i).KASI
			TCOL(i) = TF_IX(i).L_COL
			If TF_IX(i).Flg = 1 And (TF_IX(i).L_ZOK = 1 Or TF_IX(i).L_ZOK = 23) Then
                DataSet.ActiveBoardFile.Tfix.SetL_COL(i, QBColor(14))
                DataSet.ActiveBoardFile.Tfix.SetKASI(i, CByte(0))
            Else
                DataSet.ActiveBoardFile.Tfix.Setflg(i, CByte(0))
                DataSet.ActiveBoardFile.Tfix.SetKASI(i, CByte(1))
            End If
            
        Next i

        ' The same restore loop runs after success and in the catch, so a drawing exception never
        ' leaves the layer table restyled; the exception itself is not rethrown.
        Try
            WW(0) = PUBcreater.CreateForDisplayMini(MINI_W)
            P1Graphics.DrawMode = Vb6DrawMode.CopyPen
            P1Graphics.Cls()
            Disp_Color_Call(0)
            Call Display.DisplayMini(P1Graphics, WW)
            Disp_Color_Call(-1)
            For i = 1 To 299
                DataSet.ActiveBoardFile.Tfix.Setflg(i, TFLG(i))
                DataSet.ActiveBoardFile.Tfix.SetKASI(i, TKA(i))
                DataSet.ActiveBoardFile.Tfix.SetL_COL(i, TCOL(i))
            Next i
        Catch ex As Exception
            For i = 1 To 299
                DataSet.ActiveBoardFile.Tfix.Setflg(i, TFLG(i))
                DataSet.ActiveBoardFile.Tfix.SetKASI(i, TKA(i))
                DataSet.ActiveBoardFile.Tfix.SetL_COL(i, TCOL(i))
            Next i

        End Try
        DataSet.Instance.CommandManager.ExecuteCppSend()
	End Sub
	
	''' <summary>
	''' Mode 0 places the window, from the saved bounds or a default spot, and draws. Mode 2 keeps
	''' the position and resizes to the layout aspect. Every mode, including 1, ends by resizing
	''' `pic` and placing `box`.
	''' </summary>
	Private Sub START_FORM(ByRef mode As Short)
		
		Dim sw, sh As Single
		Dim tx, ty, ow, oh As Single
		
		' The window is closed instead of laid out when it is disposed, when `BAI` is at most 1,
		' or when `DispMiniWindow` is 0.
		If Me.IsDisposed Or BAI <= 1 Or SubFileLyoutModule.Config.SysVal.DispMiniWindow = 0 Then
            Me.Close()
            Exit Sub
		End If
		
		
		' A height within 60 of the last relayout means the width was changed, so the height is
		' derived from it; for example, client width 200 with `w_width` 800 and `w_height` 600
		' gives height 150.
		If System.Math.Abs(svh - Me.Height) < 60 Then
			sw = Me.ClientRectangle.Width
			sh = sw * w_height / w_width
		Else
			sh = Me.ClientRectangle.Height
			sw = sh * w_width / w_height
		End If
		
		If mode = 0 Or mode = 2 Then
			If mode = 0 Then
				' 999999 in `MniWinT` takes the default-placement branch; any other saved bounds
				' are pulled back inside the main window and given a minimum size of 40 x 27.
				If MniWinT <> 999999 Then 
					If MniWinT < 0 Then MniWinT = MIRACLE_1.Top
					If MniWinT > MIRACLE_1.Top + MIRACLE_1.Height - CDbl(Me.Height) / 2 Then MniWinT = MIRACLE_1.Top + 30
					If MniWinL < 0 Then MniWinL = MIRACLE_1.Left
					If MniWinL > MIRACLE_1.Left + MIRACLE_1.Width - CDbl(Me.Width) / 4 Then MniWinL = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width
					If MniWinW < 40 Then MniWinW = 40
					If MniWinH < 27 Then MniWinH = 27
					Call Me.SetBounds(MniWinL, MniWinT, MniWinW, MniWinH)
					' `DoEvents` lets the new bounds take effect before `ClientRectangle` is read
					' back.
					System.Windows.Forms.Application.DoEvents()
					sw = Me.ClientRectangle.Width
					sh = Me.ClientRectangle.Height
				Else
					
					' Default placement is 23 below the main window's top and 107 in from its
					' right edge; `ow`/`oh` add the border size so the client area is exactly `sw`
					' x `sh`.
					ty = MIRACLE_1.Top + 23
					tx = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 107
					ow = Me.Width - Me.ClientRectangle.Width + sw
					oh = Me.Height - Me.ClientRectangle.Height + sh
					Call Me.SetBounds(tx, ty, ow, oh)
				End If
			Else
				ow = Me.Width - Me.ClientRectangle.Width + sw
				oh = Me.Height - Me.ClientRectangle.Height + sh
				Call Me.SetBounds(Me.Left, Me.Top, ow, oh)
			End If
			System.Windows.Forms.Application.DoEvents()
			' `DoEvents` may have let the form be disposed, so the method stops before touching
			' it.
			If Me.IsDisposed Then Exit Sub
            
            mini_win_ON(13) = ShowStatus.Show
			
			MINI_W = Me.ClientRectangle.Width
			disp_sw = 1
			
			' The probe `CreateGraphics` call throws `ObjectDisposedException` once the handle is
			' gone, which aborts before `P1Graphics` is attached to the form.
			Try
				Me.CreateGraphics().Dispose()
			Catch ex As ObjectDisposedException
				Exit Sub
			End Try
			Call P1Graphics.CreateGraphics(Me)
			
			Call GAIKEI_DISP()
			Timer2.Enabled = 0
        End If
		
		pic.Height = CInt(sh)
		pic.Width = CInt(sw)
        
        
        ' Maps the view rectangle into `pic` pixels; for example, X extent 0..1000, `MX1`..`MX2`
        ' 250..500 and `pic` width 200 give box width 50 and left 50.
        box.Width = CInt(pic.Width * (FileLyoutModule.MX2 - FileLyoutModule.MX1) / (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN))
        box.Height = CInt(pic.Height * (FileLyoutModule.MY2 - FileLyoutModule.MY1) / (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN))
        ' Top is measured down from `Y_MAX` because Y is flipped on screen.
        box.Top = CInt((FileLyoutModule.Y_MAX - FileLyoutModule.MY2) / (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) * pic.Height)
        box.Left = CInt((FileLyoutModule.MX1 - FileLyoutModule.X_MIN) / (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) * pic.Width)
    End Sub
	
	''' <summary>
	''' Builds a new view whose top-left comes from the box position and whose size is the current
	''' view size times `rtw`/`rth`; every call here passes 1,1, so it only pans. `On Error Resume
	''' Next` makes a failing step fall through to the next.
	''' </summary>
	Private Sub ZOOM(ByRef rtw As Single, ByRef rth As Single)
		On Error Resume Next
		
		Dim zw, zh As Single
		Dim xs, ys, xe, ye As Double
		
		zw = CSng((FileLyoutModule.MX2 - FileLyoutModule.MX1) * rtw)
		zh = CSng((FileLyoutModule.MY2 - FileLyoutModule.MY1) * rth)
        
		xs = CDbl(box.Left) / CDbl(pic.Width) * (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) + FileLyoutModule.X_MIN 
		ye = FileLyoutModule.Y_MAX - CDbl(box.Top) / CDbl(pic.Height) * (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) 
		
		xe = xs + zw 
		ys = ye - zh 
		
        ' Scale updates are stopped around `DISP_TF_DT_CALL` and restarted before `REDRAW_WIN`.
        work_dw.InitP1Scales(xs, ys, xe, ye, CShort(FileLyoutModule.p_twip))
        work_dw.StopUpdateZooms()

		Call DISP_TF_DT_CALL(3, 0)
        work_dw.ReStartUpdateZooms()


		Call REDRAW_WIN()
		If ZOOMSW = -1 Then Call ZOOM_WAKU(0)
	End Sub
	
	''' <summary>
	''' Draws the rectangle outline with an XOR pen, so drawing the same rectangle twice erases it;
	''' the move and down handlers rely on this to erase before redrawing. Pixel values are
	''' converted to user units first.
	''' </summary>
	Private Sub DispSRubber(ByRef x1 As Single, ByRef y1 As Single, ByRef x2 As Single, ByRef y2 As Single)
		P1Graphics.DrawWidth = 1
        P1Graphics.DrawMode = Vb6DrawMode.XorPen
        Dim x1p As Single = P1Graphics.ScaleX(x1, Vb6ScaleMode.ScalePixels, Vb6ScaleMode.ScaleUser)
		Dim x2p As Single = P1Graphics.ScaleX(x2, Vb6ScaleMode.ScalePixels, Vb6ScaleMode.ScaleUser)
		Dim y1p As Single = P1Graphics.ScaleY(y1, Vb6ScaleMode.ScalePixels, Vb6ScaleMode.ScaleUser)
        Dim y2p As Single = P1Graphics.ScaleY(y2, Vb6ScaleMode.ScalePixels, Vb6ScaleMode.ScaleUser)
        P1Graphics.Line(x1p, y1p, x2p, y2p, RGB(255, 255, 255), "B")
    End Sub
	
    ''' <summary>
    ''' Sets the title and charset, lays out in mode 0, then clears the resize and drag state.
    ''' </summary>
    Private Sub mini_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Call MINI_InitString()
		Call SetCharset(Me)
		Call START_FORM(0)
		
		rsflg = False
        drg = 0
	End Sub
	
	''' <summary>
	''' `X`,`Y` are form client pixels; the box handlers add the box offset before calling. In state
	''' 1 a second mouse-down ends the rubber band. A right button cancels it, and a zero-width or
	''' zero-height rectangle is ignored.
	''' </summary>
	Private Sub MouseDownMain(ByVal Button As MouseButtons, ByVal X As Single, ByVal Y As Single)
		Dim x1, y1, x2, y2, wx1, wy1, wx2, wy2, ws, dw As Single
        Dim mw, mh, ma, mb As Single
        
		
		Select Case drg
			Case 1
				Call DispSRubber(x0, y0, cux, cuy)
				drg = 0
				If Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub
				If System.Math.Abs(x0 - X) = 0 Or System.Math.Abs(y0 - Y) = 0 Then Exit Sub
				
				wx1 = X
				wy1 = Y
				
                ' Corners are swapped so `x0`,`y0` is the top-left.
                If x0 > wx1 Then dw = x0 : x0 = wx1 : wx1 = dw
                If y0 > wy1 Then dw = y0 : y0 = wy1 : wy1 = dw

                mw = (x0 + wx1) / 2
                mh = (y0 + wy1) / 2
                ' The shorter side is widened about the centre to match `w_height`/`w_width`; for
                ' example, 40 x 10 at ratio 0.75 becomes 40 x 30.
                If (wy1 - y0) / (wx1 - x0) > w_height / w_width Then
                    ws = (wy1 - y0) * w_width / w_height / 2
                    x0 = mw - ws
                    wx1 = mw + ws
                Else
                    ws = (wx1 - x0) * w_height / w_width / 2
                    y0 = mh - ws
                    wy1 = mh + ws
                End If
                ma = CSng(pic.Left)
                mb = ma + CSng(pic.Width)
                mw = CSng(pic.Top)
                mh = mw + CSng(pic.Height)
                ' Shifts the rectangle back inside `pic` without changing its size.
                If x0 < ma Then ws = ma - x0 : x0 = x0 + ws : wx1 = wx1 + ws
                If wx1 > mb Then ws = wx1 - mb : x0 = x0 - ws : wx1 = wx1 - ws
                If y0 < mw Then ws = mw - y0 : y0 = y0 + ws : wy1 = wy1 + ws
                If wy1 > mh Then ws = wy1 - mh : y0 = y0 - ws : wy1 = wy1 - ws
                

                box.Left = CInt(x0)
                box.Top = CInt(y0)
				wx2 = (wx1 - x0) / box.Width
				wy2 = (wy1 - y0) / box.Height
				
                box.Width = CInt(wx1 - x0)
                box.Height = CInt(wy1 - y0)
                ' Converts the pixel rectangle to layout coordinates, flipping Y through `mh`.
                x1 = CSng(FileLyoutModule.X_MIN + (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) * x0 / (mb - ma))
                y1 = CSng(FileLyoutModule.Y_MIN + (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) * (mh - wy1) / (mh - mw))
                x2 = CSng(FileLyoutModule.X_MIN + (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) * wx1 / (mb - ma))
                y2 = CSng(FileLyoutModule.Y_MIN + (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) * (mh - y0) / (mh - mw))
                
				Dim newViewPoint As New PointF(CSng((x1 + x2) / 2), CSng((y1 + y2) / 2))
                
                FileLyoutModule.ViewPoint = newViewPoint
                ' `BAI` is half the extent-to-selection ratio on the limiting axis; for example,
                ' extent 1000 and selection 250 give `BAI` 2.
                If (y2 - y1) / (x2 - x1) > w_height / w_width Then
                    
                    FileLyoutModule.BAI = CSng((FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) / (y2 - y1) * 0.5)
                Else
                    
                    FileLyoutModule.BAI = CSng((FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) / (x2 - x1) * 0.5)
                End If
                
				Call ZOOM_out_prc()
			' A mouse-down during a box drag ends it: right restores the box to `BX`,`BY`, and
			' left pans to the new box position.
			Case 2
				Me.Cursor = System.Windows.Forms.Cursors.Default
				drg = 0
				If Button = System.Windows.Forms.MouseButtons.Right Then
                    box.Left = CInt(BX)
                    box.Top = CInt(BY)
                    Exit Sub
				End If
				Call ZOOM(1, 1)
				
			Case Else
				' Left with no modifier starts a rubber band. Left with a modifier starts a box
				' drag, but only when the press is inside the box. Right centres the box on the
				' click and pans.
				If Button = System.Windows.Forms.MouseButtons.Left Then
					If Control.ModifierKeys = Keys.None Then
						x0 = X
						y0 = Y
						cux = X
						cuy = Y
						Call DispSRubber(x0, y0, cux, cuy)
						drg = 1
					ElseIf X > box.Left And X < box.Left + box.Width Then 
						If Y > box.Top And Y < box.Top + box.Height Then
							
                            dx = X
                            dy = Y
                            Me.Cursor = System.Windows.Forms.Cursors.SizeAll
							BX = CSng(box.Left)
							BY = CSng(box.Top)
							drg = 2
                        End If
                    End If
                ElseIf Button = System.Windows.Forms.MouseButtons.Right Then
                    box.Left = CInt(X - box.Width / 2)
                    box.Top = CInt(Y - box.Height / 2)
                    Call ZOOM(1, 1)
                End If
        End Select
	End Sub
	
    Private Sub box_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles box.MouseDown
        Call MouseDownMain(e.Button, e.X + box.Left, e.Y + box.Top)
    End Sub
	
    Private Sub mini_MouseDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Call MouseDownMain(e.Button, e.X, e.Y)
    End Sub
	
	''' <summary>
	''' State 1 erases the old outline before drawing the new one. State 2 keeps the box inside
	''' `pic`; for example, `pic` width 200 and box width 50 allow left 0..150.
	''' </summary>
	Private Sub MouseMoveMain(ByVal X As Single, ByVal Y As Single)
		
		Dim d As Single
		Select Case drg
			Case 1
				Call DispSRubber(x0, y0, cux, cuy)
				cux = X
				cuy = Y
				Call DispSRubber(x0, y0, cux, cuy)
			Case 2
				d = BX + X - dx
				If d < 0 Then d = 0
				If d > pic.Width - box.Width Then d = pic.Width - box.Width
				
                box.Left = CInt(d)
                d = BY + Y - dy
				If d < 0 Then d = 0
				If d > pic.Height - box.Height Then d = pic.Height - box.Height
				
                box.Top = CInt(d)
		End Select
	End Sub
	
    Private Sub box_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles box.MouseMove
        Call MouseMoveMain(e.X + box.Left, e.Y + box.Top)
    End Sub
	
    Private Sub mini_MouseMove(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Call MouseMoveMain(e.X, e.Y)
    End Sub
	
    ''' <summary>
    ''' Defers the relayout to `Timer2` so only the first resize in a burst arms it.
    ''' </summary>
    Private Sub mini_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If rsflg Then Exit Sub
		
		rsflg = True
        Timer2.Enabled = True
    End Sub
	
    Private Sub mini_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        
        mini_win_ON(13) = ShowStatus.Hide
        MniWinT = Me.Top
        MniWinL = Me.Left
        MniWinW = Me.Width
        MniWinH = Me.Height
    End Sub
	
	''' <summary>
	''' One-shot timer: re-fits `pic` and `box` after `Redraw`.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		With Timer1
			.Enabled = False
		End With
        Call START_FORM(1)
    End Sub
	
	''' <summary>
	''' After the mode 2 relayout the bounds are saved for the next comparison in `START_FORM`.
	''' `DoEvents` runs before `rsflg` is cleared, so resize events from this method's own
	''' `SetBounds` are absorbed.
	''' </summary>
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		With Timer2
			.Enabled = False
		End With
		Call START_FORM(2)
		svt = Me.Top
        svl = Me.Left
        svw = Me.Width
        svh = Me.Height
		System.Windows.Forms.Application.DoEvents()
        rsflg = False
    End Sub
	
	Private Sub MINI_InitString()
		Me.Text = UpgradeUtility.ResourcesGetString(5762)
	End Sub
	
    Private Sub mini_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        
        Call P1Graphics.RePaint() 'キャンバスの再描画

    End Sub

    ''' <summary>
    ''' Acts only while the window is shown: it moves the box to match the main view, choosing
    ''' between two formulas by whether the view spans under 95% of the extent, then leaves the full
    ''' re-fit to `Timer1`.
    ''' </summary>
    Public Sub Redraw()
        If mini_win_ON(13) = ShowStatus.Show Then

            If FileLyoutModule.MX2 - FileLyoutModule.MX1 < (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) * 0.95 Then
                box.Left = CInt(pic.Width * (FileLyoutModule.MX1 - FileLyoutModule.X_MIN) / (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN))
            Else
                box.Left = CInt(pic.Width * (FileLyoutModule.X_MIN - FileLyoutModule.MX1) / (FileLyoutModule.X_MAX - FileLyoutModule.X_MIN))
            End If

            If FileLyoutModule.MY2 - FileLyoutModule.MY1 < (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) * 0.95 Then
                box.Top = CInt(pic.Height * (FileLyoutModule.Y_MAX - FileLyoutModule.MY2) / (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN))
            Else
                box.Top = CInt(pic.Height * (FileLyoutModule.MY2 - FileLyoutModule.Y_MAX) / (FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN))
            End If
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Skipped while hidden or while the main window is initializing; otherwise the window is laid
    ''' out in mode 0 and the resize and drag state is reset.
    ''' </summary>
    Private Sub mini_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Or MIRACLE_1.IsInitializing Or MIRACLE_1.IsCLDInitializing Then Exit Sub
        Call START_FORM(0)
        rsflg = False
        drg = 0

    End Sub
End Class
