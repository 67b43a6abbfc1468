' Provides the main drawing work area. Each drawing primitive is drawn on this form's own surface
' and then repeated on every zoom window registered in _zooms. The shadowed pen-state properties
' update both at once in the same way. Overlay items such as rubber lines, arcs, cursor lines and
' labels are queued by string ID in Disp.AfterDraw instead of being drawn at once. RefreshPicture
' either runs a full display pass, when the _ReDraw flag is set, or only replays those overlays.
' Mouse input reaches CScroll_Module only while a named board file is open, and resizing rebuilds
' the background bitmap and sets the redraw flag.
Imports DataSetLibrary
Imports System.Drawing.Drawing2D
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.MiracleConfig.Section
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.Package
Imports NativeCppClass.CppUtil
Imports DataSetLibrary.FilePackage.EngineModule.SortModule
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class work_dw
    Inherits Common.HasTfdataGraphics

    ''' <summary>
    ''' Holds the AfterDraw overlay list and runs the display passes that RefreshPicture and
    ''' P1_Paint rely on.
    ''' </summary>
    Public Disp As New DBDisplay

    'ｽｸﾛｰﾙﾊﾞｰﾌﾗｸﾞ
    Dim SCRLMove As Boolean = False

    ' メニューなし／操作待ち (MSG_DISP 999 のガイド)
    Private Const M_NON As Integer = 0
    Private Const M_999 As Integer = 999

    ''' <summary>
    ''' Set through WMove; while it is True, P1_Paint draws nothing, just as it does while SCRLMove
    ''' is set.
    ''' </summary>
    Protected WakuMove As Boolean = False

    'ｽｸﾛｰﾙ常駐枠ﾙｰﾌﾟ用初期化ﾌﾗｸﾞ
    Private SCRL_Init As Boolean = False


    'ｽｸﾛｰﾙﾎﾞﾀﾝ用ボタン配列
    Public SCRL(3) As System.Windows.Forms.Button


    '******************************************
    'P1Cursor用:Object
    '******************************************
    Public P1CG As System.Drawing.Graphics

    ''' <summary>
    ''' Zoom windows registered with this form; the surrounding class forwards its drawing calls
    ''' here so each zoom shows the same picture.
    ''' </summary>
    Private Class ZoomCollection
        Inherits Common.HasTfdataGCollection

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Calls StopUpdate on each registered zoom, whether or not it has been shown.
        ''' </summary>
        Public Sub StopUpdateZooms()
            For Each z As ZOOM_dw In _items
                z.StopUpdate()
            Next
        End Sub

        Public Sub ReStartUpdateZooms()
            For Each z As ZOOM_dw In _items
                z.ReStartUpdate()
            Next
        End Sub

        ''' <summary>
        ''' Never returns Nothing: an empty collection gets a new ZOOM_dw added straight to _items,
        ''' and the first item is always the one returned.
        ''' </summary>
        Public Function GetZoom() As ZOOM_dw
            If _items.Count = 0 Then
                _items.Add(New ZOOM_dw)
            End If
            Return _items(0)
        End Function


        ''' <summary>
        ''' The getter looks only at the first zoom's KOKO, but the setter changes only zooms that
        ''' have already been shown. A hidden first zoom can therefore report a value the setter
        ''' never gave it.
        ''' </summary>
        Public Property KOKOVisible() As Boolean
            Get
                If _items.Count = 0 Then
                    Return False
                Else
                    Return CType(_items(0), ZOOM_dw).KOKO.Visible
                End If

            End Get
            Set(ByVal value As Boolean)
                For Each z As ZOOM_dw In _items
                    If z.HasShowed Then
                        z.KOKO.Visible = value
                    End If
                Next
            End Set
        End Property


        ''' <summary>
        ''' Before each shown zoom draws, prm.InitScale is called with that zoom, so the text is
        ''' placed in that zoom's own scale; zooms not yet shown are skipped.
        ''' </summary>
        Public Sub DisplayCharacter(ByVal SW As Single, ByVal CHR_DATA() As Common.CHRD, ByRef prm As Common.PUB2, ByRef SETXY As Common.Structures_MODULE.XY00)
            For Each z As ZOOM_dw In _items
                If z.HasShowed Then
                    prm.InitScale(z)
                    Display.DisplayCharacter(z.P1Graphics, SW, CHR_DATA, prm, SETXY)
                End If
            Next
        End Sub
    End Class

    Dim _zooms As New ZoomCollection

    ''' <summary>
    ''' Starts True so that the first RefreshPicture does a full display. It is cleared after each
    ''' full display and set again by RP_SourceReDraw, which the wheel, resize and P1Refresh all
    ''' use.
    ''' </summary>
    Private _ReDraw As Boolean = True


    Public WriteOnly Property WMove() As Boolean
        Set(ByVal Value As Boolean)
            WakuMove = Value
        End Set
    End Property

    ''' <summary>
    ''' Public way to re-apply the scroll-button settings, for example after the SCRLBTN option
    ''' changes.
    ''' </summary>
    Public Sub SettingScrollButtons()
        InitializeButtons()
    End Sub


    ''' <summary>
    ''' Binds the SCRL array to the four designer buttons, so this must run before InitScrlBitmap
    ''' and WORK_DW_InitString, which index SCRL. A SCRLBTN value of 0 hides all four; any other
    ''' value shows them. Setting SCRL_Init lets SCRL_AllMove position them.
    ''' </summary>
    Private Sub InitializeButtons()
        SCRL(0) = _SCRL_0
        SCRL(1) = _SCRL_1
        SCRL(2) = _SCRL_2
        SCRL(3) = _SCRL_3
        If SubFileLyoutModule.Config().Custom().SCRLBTN = 0 Then
            _SCRL_0.Visible = False
            _SCRL_1.Visible = False
            _SCRL_2.Visible = False
            _SCRL_3.Visible = False
        Else
            _SCRL_0.Visible = True
            _SCRL_1.Visible = True
            _SCRL_2.Visible = True
            _SCRL_3.Visible = True
        End If

        SCRL_Init = True
    End Sub


    ''' <summary>
    ''' Index order is 0 left, 1 right, 2 down, 3 up; SCRL_AllMove places the buttons in that same
    ''' order.
    ''' </summary>
    Private Sub InitScrlBitmap()
        SCRL(0).Image = ImageList1.Images("ScrollLeft")
        SCRL(1).Image = ImageList1.Images("ScrollRight")
        SCRL(2).Image = ImageList1.Images("ScrollDown")
        SCRL(3).Image = ImageList1.Images("ScrollUp")
    End Sub


    ''' <summary>
    ''' These four overrides read and write MX1, MY1, MX2 and MY2 directly, the same fields
    ''' SetMinMax fills and DisplayCursor compares with the zoom extents.
    ''' </summary>
    Public Overrides Property MinX() As Double
        Get
            Return MX1
        End Get
        Set(ByVal Value As Double)
            MX1 = Value
        End Set
    End Property

    Public Overrides Property MinY() As Double
        Get
            Return MY1
        End Get
        Set(ByVal Value As Double)
            MY1 = Value
        End Set
    End Property

    Public Overrides Property MaxX() As Double
        Get
            Return MX2
        End Get
        Set(ByVal Value As Double)
            MX2 = Value
        End Set
    End Property

    Public Overrides Property MaxY() As Double
        Get
            Return MY2
        End Get
        Set(ByVal Value As Double)
            MY2 = Value
        End Set
    End Property

    '*******************************************************
    '
    '   ZOOM関数 : 1999.03.01
    '   Return Type   : void
    '   Argument List : void
    '
    '*******************************************************
    Public Sub AddZoom(ByRef myZoom As ZOOM_dw)
        ' After this, every mirrored drawing call and pen-state setter also reaches myZoom;
        ' work_dw_Load registers one zoom this way.
        _zooms.AddItem(myZoom)
    End Sub

    Public Sub RemoveZoom(ByRef myZoom As ZOOM_dw)
        _zooms.RemoveItem(myZoom)
    End Sub

    Public Sub CloseZooms()
        _zooms.CloseItems()
    End Sub

    Public Sub StopUpdateZooms()
        _zooms.StopUpdateZooms()
    End Sub

    Public Sub ReStartUpdateZooms()
        _zooms.ReStartUpdateZooms()
    End Sub

    ''' <summary>
    ''' Reading this property creates and registers a zoom if none exists yet, through GetZoom.
    ''' </summary>
    Public ReadOnly Property ZOOM() As ZOOM_dw
        Get
            Return _zooms.GetZoom
        End Get
    End Property

    ''' <summary>
    ''' Sets this form's KOKO and then the KOKO of each shown zoom, while the getter reports only
    ''' this form's own KOKO.
    ''' </summary>
    Public Property KOKOVisible() As Boolean
        Get
            Return KOKO.Visible
        End Get
        Set(ByVal value As Boolean)
            KOKO.Visible = value
            _zooms.KOKOVisible = value
        End Set
    End Property


    ''' <summary>
    ''' Shadows the base property so that a set also reaches every zoom; the getter still returns
    ''' only the base value. The pen-state properties below follow the same pattern.
    ''' </summary>
    Public Shadows Property P1Cursor() As System.Windows.Forms.Cursor
        Get
            Return MyBase.P1Cursor
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            MyBase.P1Cursor = value
            _zooms.P1Cursor = value
        End Set
    End Property

    Public Shadows Property P1Update() As Boolean
        Get
            Return MyBase.P1Update
        End Get
        Set(ByVal value As Boolean)
            MyBase.P1Update = value
            _zooms.P1Update = value
        End Set
    End Property

    Public Shadows Property P1DrawMode() As Common.Vb6Enum_MODULE.Vb6DrawMode
        Get
            Return MyBase.P1DrawMode
        End Get
        Set(ByVal value As Common.Vb6Enum_MODULE.Vb6DrawMode)
            MyBase.P1DrawMode = value
            _zooms.P1DrawMode = value
        End Set
    End Property

    ''' <summary>
    ''' Zooms receive DRAW_HABA1 whenever this form is given DRAW_HABA; every other width, 1
    ''' included, is passed to them unchanged. For example, setting DRAW_HABA leaves the base at
    ''' DRAW_HABA and the zooms at DRAW_HABA1.
    ''' </summary>
    Public Shadows Property P1DrawWidth() As Integer
        Get
            Return MyBase.P1DrawWidth
        End Get
        Set(ByVal value As Integer)
            MyBase.P1DrawWidth = value
            If value = 1 Then
                _zooms.P1DrawWidth = value
            ElseIf value = DRAW_HABA Then
                _zooms.P1DrawWidth = DRAW_HABA1
            Else
                _zooms.P1DrawWidth = value
            End If

        End Set
    End Property

    Public Shadows Property P1ForeColor() As Common.Vb6Enum_MODULE.Vb6Color
        Get
            Return MyBase.P1ForeColor
        End Get
        Set(ByVal value As Common.Vb6Enum_MODULE.Vb6Color)
            MyBase.P1ForeColor = value
            _zooms.P1ForeColor = value
        End Set
    End Property

    Public Shadows Property P1FillColor() As Common.Vb6Enum_MODULE.Vb6Color
        Get
            Return MyBase.P1FillColor
        End Get
        Set(ByVal value As Common.Vb6Enum_MODULE.Vb6Color)
            MyBase.P1FillColor = value
            _zooms.P1FillColor = value
        End Set
    End Property

    Public Shadows Property P1FillStyle() As Common.Vb6Enum_MODULE.Vb6FillStyle
        Get
            Return MyBase.P1FillStyle
        End Get
        Set(ByVal value As Common.Vb6Enum_MODULE.Vb6FillStyle)
            MyBase.P1FillStyle = value
            _zooms.P1FillStyle = value
        End Set
    End Property

    Public Shadows Property P1DrawStyle() As Common.Vb6Enum_MODULE.Vb6DrawStyle
        Get
            Return MyBase.P1DrawStyle
        End Get
        Set(ByVal value As Common.Vb6Enum_MODULE.Vb6DrawStyle)
            MyBase.P1DrawStyle = value
            _zooms.P1DrawStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Set True to force the next RefreshPicture into a full display pass instead of replaying only
    ''' the overlays.
    ''' </summary>
    Public WriteOnly Property RP_SourceReDraw() As Boolean
        Set(ByVal Value As Boolean)
            _ReDraw = Value

        End Set
    End Property

    '*******************************************************
    '
    '   Function Name : LINE
    '
    '   Function      : ラインの表示及びバッファ格納
    '
    '   Parameter(IN) :
    '                  Wid 0 ノーマル
    '                      1 太く表示
    '                      2 文字表示
    '                      3 文字表示（太く）
    '                      4 実線 and パング
    '   Parameter(OUT):
    '                   -1
    '
    '*******************************************************
    Public Overloads Sub Line(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal color As Integer, Optional ByRef str As String = "")
        ' Draws at once on the base surface and then on every zoom, with the same coordinates and
        ' colour.
        MyBase.Line(x1, y1, x2, y2, color, str)
        _zooms.Line(x1, y1, x2, y2, color, str)
    End Sub

    ''' <summary>
    ''' Draws nothing at once; it queues an overlay under ID that appears on the next RefreshPicture
    ''' or paint. Wid 4 sets the D-code width first and queues a wide line of width wx(16); Wid 5
    ''' queues a one-pixel line; any other value queues a rubber line of width wd.
    ''' </summary>
    Public Overloads Sub Line(ByVal ID As String, ByVal Wid As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal color As Integer, ByVal wd As Single)
        Select Case Wid
            Case 4
                DCODE_HABA_SET()
                Disp.AfterDraw.AddLines(ID, x1, y1, x2, y2, color, wx(16))
            Case 5
                Disp.AfterDraw.AddLine(ID, x1, y1, x2, y2, color, 1)
            Case Else
                Disp.AfterDraw.AddRubber(ID, x1, y1, x2, y2, color, wd)
        End Select
    End Sub

    Public Overloads Sub Circle(ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer)
        MyBase.Circle(x0, y0, r, color)
        _zooms.Circle(x0, y0, r, color)
    End Sub

    Public Overloads Sub Circle(ByVal x0 As Double, ByVal y0 As Double, ByVal r As Double, ByVal color As Integer, ByVal t1 As Double, ByVal t2 As Double)
        MyBase.Circle(x0, y0, r, color, t1, t2)
        _zooms.Circle(x0, y0, r, color, t1, t2)
    End Sub

    ''' <summary>
    ''' Queues arcs rather than drawing them, with t1 and t2 passed through unconverted. With Wid
    ''' True, two one-pixel arcs at r+wd and r-wd outline a band; for example r=10 and wd=0.5 give
    ''' arcs at 10.5 and 9.5. With Wid False, one arc at r uses the current P1DrawWidth.
    ''' </summary>
    Public Overloads Sub Circle(ByVal ID As String, ByVal Wid As Boolean, ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer, ByVal t1 As Double, ByVal t2 As Double, ByVal wd As Single)
        If Wid = True Then
            Disp.AfterDraw.AddArc(ID, x0, y0, color, r + wd, 1, t1, t2)
            Disp.AfterDraw.AddArc(ID, x0, y0, color, r - wd, 1, t1, t2)
        Else
            Disp.AfterDraw.AddArc(ID, x0, y0, color, r, P1DrawWidth, t1, t2)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the queued overload, this one converts t1 and t2 with ToRadian and then draws at once
    ''' through the Double overload, so the zooms get the arcs too. A True Wid draws the two
    ''' concentric arcs r+wd and r-wd.
    ''' </summary>
    Public Overloads Sub Circle(ByVal Wid As Boolean, ByVal x0 As Single, ByVal y0 As Single, ByVal r As Single, ByVal color As Integer, ByVal t1 As Double, ByVal t2 As Double, ByVal wd As Single)
        t1 = Common.UnitUtility.ToRadian(t1)
        t2 = Common.UnitUtility.ToRadian(t2)
        If Wid = True Then
            Circle(x0, y0, r + wd, color, t1, t2)
            Circle(x0, y0, r - wd, color, t1, t2)
        Else
            Circle(x0, y0, r, color, t1, t2)
        End If
    End Sub

    ''' <summary>
    ''' Saves width, mode and colour, and switches to a one-pixel pen in the palette colour, using
    ''' mode 13 when Lcol is 0. It queues a thin "DLWD" line when half the D-code size comes to
    ''' under 2 pixels, or when CROSC_Flg is set, and a wide wx(16) line otherwise. It then
    ''' refreshes and restores the saved pen, and since the setters mirror, the zooms are restored
    ''' as well.
    ''' </summary>
    Public Sub DLineWidthDcode(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef Lcol As Integer, Optional ByVal winno As Integer = 0)
        Dim col As Integer = P1ForeColor
        Dim mode As Short = P1DrawMode
        Dim wid As Short = P1DrawWidth
        P1DrawWidth = 1
        P1ForeColor = Common.UpgradeUtility.PaletteRGB(Lcol)
        If Lcol = 0 Then
            P1DrawMode = 13
        End If

        '2005/01/14 DcodeWidth

        Dim size As Single = GetDSize(FileLyoutModule.D_code) / 2
        If size / twip_to_sX / p_twip < 2.0! Or CROSC_Flg = True Then
            Disp.AfterDraw.AddLine("DLWD", x0, y0, x1, y1, Lcol, 1)
        Else
            Disp.AfterDraw.AddLines("DLWD", x0, y0, x1, y1, Lcol, wx(16))
        End If


        RefreshPicture()

        P1DrawMode = mode
        P1DrawWidth = wid
        P1ForeColor = col

    End Sub

    ''' <summary>
    ''' Converts the palette index to RGB and draws at once on the base and each zoom, calling them
    ''' directly rather than through this class's Line overload. The Double coordinates are narrowed
    ''' to Single on the way.
    ''' </summary>
    Public Sub DLine(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef Lcol As Integer, Optional ByVal winno As Integer = 0)

        Dim gx0 As Single = x0
        Dim gy0 As Single = y0
        Dim gx2 As Single = x1
        Dim gy2 As Single = y1
        Dim col As Integer = Common.UpgradeUtility.PaletteRGB(Lcol)

        MyBase.Line(gx0, gy0, gx2, gy2, col)
        _zooms.Line(gx0, gy0, gx2, gy2, col)
    End Sub


    ''' <summary>
    ''' Draws the text on this form's own surface first, with prm as the caller passed it, and then
    ''' on each shown zoom.
    ''' </summary>
    Public Sub DisplayCharacter(ByVal SW As Single, ByVal CHR_DATA() As Common.CHRD, ByRef prm As Common.PUB2, ByRef SETXY As Common.Structures_MODULE.XY00)
        Display.DisplayCharacter(P1Graphics, SW, CHR_DATA, prm, SETXY)
        _zooms.DisplayCharacter(SW, CHR_DATA, prm, SETXY)
    End Sub

    Public Overloads Sub PSet(ByVal x0 As Single, ByVal y0 As Single, ByVal color As Integer)
        MyBase.PSet(x0, y0, color)
        _zooms.PSet(x0, y0, color)
    End Sub


    Public Overloads Sub GdiPolyline(ByRef LPPoint As System.Drawing.PointF(), ByVal nCount As Integer)
        MyBase.GdiPolyline(LPPoint, nCount)
        _zooms.GdiPolyline(LPPoint, nCount)
    End Sub

    Public Overloads Sub GdiSetPixelV(ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer)
        MyBase.GdiSetPixelV(X, Y, crColor)
        _zooms.GdiSetPixelV(X, Y, crColor)
    End Sub

    ''' <summary>
    ''' The return value comes only from the base surface; the zooms' results are discarded.
    ''' </summary>
    Public Overloads Function GdiEllipse(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
        GdiEllipse = MyBase.GdiEllipse(x1, y1, x2, y2)
        _zooms.GdiEllipse(x1, y1, x2, y2)
    End Function

    Public Overloads Sub GdiArc(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal X3 As Integer, ByVal Y3 As Integer, ByVal X4 As Integer, ByVal Y4 As Integer)
        MyBase.GdiArc(x1, y1, x2, y2, X3, Y3, X4, Y4)
        _zooms.GdiArc(x1, y1, x2, y2, X3, Y3, X4, Y4)
    End Sub

    Public Overloads Sub GdiRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        MyBase.GdiRectangle(x1, y1, x2, y2)
        _zooms.GdiRectangle(x1, y1, x2, y2)
    End Sub

    ''' <summary>
    ''' Unlike the drawing calls, the cursor string is set only on the base and not sent to the
    ''' zooms.
    ''' </summary>
    Public Overloads Sub P1CursorString(ByVal str As String)
        MyBase.P1CursorString(str)
    End Sub

    ''' <summary>
    ''' Does nothing while the main window is still initialising. A non-zero tp deletes block
    ''' overlays, passing the redraw flag, and temporary overlays first.
    ''' </summary>
    Public Sub RefreshPicture(Optional ByVal tp As Integer = 0, Optional ByVal P_Sel As Boolean = True)
        If MIRACLE_1.IsInitializing Or MIRACLE_1.IsCLDInitializing Then Exit Sub


        If tp <> 0 Then
            Disp.AfterDraw.DelBlock(_ReDraw)
            Disp.AfterDraw.DelTemp()
        End If
        ' A full pass is chosen by ZOOMSW and M_MONI_SW. With a zoom active and M_MONI_SW equal to
        ' 2, pass 2 runs between the zoom pre- and post-processing, and then pass 1 runs. With a
        ' zoom active otherwise, only pass 3 runs. With no zoom, only pass 1 runs.
        If _ReDraw Then
            If ZOOMSW <> 0 Then
                If FileLyoutModule.M_MONI_SW = 2 Then       '配線済非表示
                    ZOOM_dw.DisplayMultiPreProcess()

                    Disp.Display(2)

                    ZOOM_dw.DisplayMultiPostProcess()
                    Disp.Display(1)
                Else
                    Disp.Display(3)
                End If
            Else
                Disp.Display(1)
            End If

            If P_Sel = True Then
                P1.Select()
            End If
            _ReDraw = False
        Else
            Disp.AfterDraw.ReDraw()
        End If


    End Sub

    ''' <summary>
    ''' Mono leaves an MDI child's window inside the MDI client when the form is given another parent
    ''' (SetGraphicsPanel puts it on the open board's tab), where the tab hides it: there the window is
    ''' made again in the new parent, and the drawing surface taken from it.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        ' The Mono.Runtime type is found only under Mono, so on the .NET Framework this override
        ' does nothing more than the base. After RecreateHandle the old window is gone, which is
        ' why the graphics are created again from P1.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso IsHandleCreated AndAlso IsMdiChild AndAlso Not TypeOf Parent Is MdiClient Then
            RecreateHandle()
            P1Graphics.CreateGraphics(P1)
        End If
    End Sub

    ''' <summary>
    ''' Direction keys are handed to key_in_proc with no modifier (Shift 0).
    ''' </summary>
    Protected Overrides Sub DirectionKey(ByVal keyData As System.Windows.Forms.Keys)
        Dim KeyCode As Short = keyData
        Dim Shift As Short = 0
        key_in_proc(KeyCode, Shift)
        keyData = KeyCode
    End Sub

    Private Sub work_dw_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The WinForms modifier bits Shift, Control and Alt are &H10000, &H20000 and &H40000, so
        ' dividing gives the VB6-style mask 1, 2 or 4. For example, Ctrl+Shift+A is &H30041, and
        ' &H30041 \ &H10000 = 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)

    End Sub


    Overrides Sub SetMinMax(ByVal myMinx As Double, ByVal myMiny As Double, ByVal myMaxx As Double, ByVal myMaxy As Double)
        MX1 = myMinx
        MY1 = myMiny
        MX2 = myMaxx
        MY2 = myMaxy
    End Sub

    ''' <summary>
    ''' Passing Y_MAX as the top and Y_MIN as the bottom makes Y grow upward on screen. For example,
    ''' X from 0 to 100, TwipWidth 15000, p_twip 15 and BAI 1 give 1000 dots, so MmPerDot = 0.1 and
    ''' PixelPerMmX = (1000 - 1) / 100 = 9.99. The -1 maps the last pixel exactly to X_MAX.
    ''' </summary>
    Public Overloads Sub InitP1Scales()
        SetMinMax(X_MIN, Y_MIN, X_MAX, Y_MAX)
        'ﾄﾞｯﾄあたりのMM数を求める
        P1Graphics.Scale(X_MIN, Y_MAX, X_MAX, Y_MIN)
        MmPerTwipX = (X_MAX - X_MIN) / TwipWidth
        MmPerTwipY = (Y_MAX - Y_MIN) / TwipHeight
        MmPerDot = (X_MAX - X_MIN) / (TwipWidth / p_twip)
        PixelPerMmX = (TwipWidth * BAI / p_twip - 1) / (X_MAX - X_MIN)
        PixelPerMmY = (TwipHeight * BAI / p_twip - 1) / (Y_MAX - Y_MIN)
        SCR_MAX_MIN_SET()
    End Sub

    ''' <summary>
    ''' Runs the base scaling and then resets the vertical scroll value to match the new extents.
    ''' </summary>
    Public Overrides Sub InitP1Scales(ByVal wx1 As Double, ByVal wy1 As Double, ByVal wx2 As Double, ByVal wy2 As Double, ByVal p_twip As Short)
        MyBase.InitP1Scales(wx1, wy1, wx2, wy2, p_twip)
        SCRL_V_VALUE_SET()
    End Sub


    ''' <summary>
    ''' Any error jumps to the handler, whose Resume Next carries on at the statement after the
    ''' failing one, so a fault in one step does not stop the rest of the load.
    ''' </summary>
    Private Sub work_dw_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error GoTo P1_LOAD_ERR
        Dim w As Integer
        Dim h As Integer
        Dim rc As Rectangle
        ' Must come before InitScrlBitmap and WORK_DW_InitString, because both index the SCRL
        ' array this fills.
        InitializeButtons()

        InitScrlBitmap()

        WORK_DW_InitString()

        SetCharset(Me)
        AddZoom(New ZOOM_dw)

        rc = MIRACLE_1.ClientRectangle
        w = rc.Width
        rc = MIRACLE_1.ClientRectangle
        h = rc.Height
        w = w + (MIRACLE_1.yoko.Width * MIRACLE_1.yoko.Visible) + (MIRACLE_1.HBAR.Width * MIRACLE_1.HBAR.Visible) - 4
        h = h + (MIRACLE_1.sita.Height * MIRACLE_1.sita.Visible) + (MIRACLE_1.ue.Height * MIRACLE_1.ue.Visible) + (MIRACLE_1.MainMenu1.Height * MIRACLE_1.MainMenu1.Visible) - 4

        Me.Dock = System.Windows.Forms.DockStyle.Fill


        w = Me.Width
        h = Me.Height
        P1.Size = New Size(w, h)
        TwipWidth = VB6.PixelsToTwipsX(w)         '作業エリアのTwip幅を格納
        TwipHeight = VB6.PixelsToTwipsY(h)           '作業エリアのTwip高さを格納

        ' Only when no positive extent exists yet are defaults set: the width comes from
        ' SYS_PARA(1) and the height keeps the window's aspect ratio. For example, 200 with a
        ' ratio w_height/w_width of 0.75 gives Y_MAX = 150.
        If X_MAX > 0.0! And Y_MAX > 0.0! Then

        Else
            X_MAX = SYS_PARA(1)
            Y_MAX = w_height / w_width * X_MAX
            X_MIN = 0.0!
            Y_MIN = 0.0!
            P1Graphics.CreateGraphics(P1)

        End If
        Me.BackColor = ColorTranslator.FromOle(0)
        P1Graphics.Cls()
        Me.Top = 0
        Me.Left = 0
        P1.Top = 0
        P1.Left = 0
        SSCBtm.Visible = False

        SCRL_AllMove()

        ' The two command buttons are pinned to the top-right corner, using the form width read
        ' after docking.
        SSCBtm.Left = w - SSCBtm.Width
        SSCBtm.Top = 0
        cmdPS.Left = w - cmdPS.Width
        cmdPS.Top = 0
        '::::各種ｽｹｰﾙの設定はここで行う
        InitP1Scales()

        X_J.Y1 = VB6.TwipsToPixelsY(Y_MIN)
        X_J.Y2 = VB6.TwipsToPixelsY(Y_MAX)
        Y_J.X1 = VB6.TwipsToPixelsX(X_MIN)
        Y_J.X2 = VB6.TwipsToPixelsX(X_MAX)
        ' Publishes this form so other modules can reach the work area.
        DD_Data_MODULE.waku = Me

        Exit Sub

P1_LOAD_ERR:
        Resume Next
    End Sub

    Private Sub P1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles P1.DragDrop
        Dim filenames() As String = e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop, False)
        Dim files As New List(Of String)
        For i As Integer = 0 To filenames.Count - 1

        Next

    End Sub

    ''' <summary>
    ''' File drops are accepted as a move; any other dragged data is refused.
    ''' </summary>
    Private Sub P1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles P1.DragOver
        If e.Data.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
            e.Effect = System.Windows.Forms.DragDropEffects.Move
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If
    End Sub

    Private Sub P1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles P1.MouseClick

    End Sub


    ''' <summary>
    ''' Ignored while MENU_code is 13 or while either scroller is running. Every wheel step forces a
    ''' full redraw. A negative delta divides BAI by WheelValue and a positive one multiplies it;
    ''' for example, BAI 2 with WheelValue 1.25 becomes 1.6 on zooming out and 2.5 on zooming in.
    ''' </summary>
    Private Sub P1_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles P1.MouseWheel
        If MENU_code = 13 Then Exit Sub
        If SmoothScroller.IsScrolling Then Exit Sub
        If GripScroller.IsScrolling Then Exit Sub
        RP_SourceReDraw = True
        If SubFileLyoutModule.Config().Custom().CenterZoom = 1 Then
            Dim F As New PointF(99999, 99999)
            ViewPoint = F
        End If
        If ZOOMSW <> 0 Then
            Call ZOOM_WAKU(2)
        End If
        If eventArgs.Delta < 0 Then
            'ズームアウト
            ZOOM_Proc(BAI / SubFileLyoutModule.Config().Custom().WheelValue, True)
        Else
            ZOOM_Proc(BAI * SubFileLyoutModule.Config().Custom().WheelValue, True)
        End If

        Call RefreshPicture()

    End Sub

    Private Sub p1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles P1.MouseDoubleClick
        ' MouseButtons Left, Right and Middle are &H100000, &H200000 and &H400000, so the division
        ' yields the VB6 button codes 1, 2 and 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        CDblClick(Button)

    End Sub

    ''' <summary>
    ''' Scrolling and picking start only while a file is active and the board file has a name;
    ''' MENU_code 13 disables mouse input entirely.
    ''' </summary>
    Private Sub p1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles P1.MouseDown
        If MENU_code = 13 Then Exit Sub
        If ActiveFile IsNot Nothing AndAlso Not ActiveBoardFile.Name = "" Then


            CScroll_Module.MouseDown(Me, eventArgs, False)
        End If

    End Sub

    Private Sub p1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles P1.MouseMove
        If MENU_code = 13 Then Exit Sub
        If ActiveFile IsNot Nothing AndAlso Not ActiveBoardFile.Name = "" Then


            CScroll_Module.MouseMove(Me, eventArgs)
            ' In idle states (no menu, or the 999 guide) each move shows the guide message again.
            If MENU_code = M_NON Or MENU_code = M_999 Then
                MSG_DISP(M_999)
            End If
        End If


    End Sub

    Private Sub p1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles P1.MouseUp
        If MENU_code = 13 Then Exit Sub
        If ActiveFile IsNot Nothing AndAlso Not ActiveBoardFile.Name = "" Then

            CScroll_Module.MouseUp(Me, eventArgs)

        End If

    End Sub

    ''' <summary>
    ''' The overlays are drawn straight onto the paint event's Graphics through pass 4, and only
    ''' when a board file is named.
    ''' </summary>
    Private Sub P1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles P1.Paint
        'SCRLMOVEの時にGDI関数のエラーを返さないため
        If SCRLMove = True Or WakuMove = True Then Exit Sub

        If ActiveBoardFile.Name = "" Then Exit Sub
        Disp.DisplayAfter(4, 0, eventArgs.Graphics, False)
    End Sub

    ''' <summary>
    ''' The index comes from the button's position in SCRL. It reads the current mouse button state:
    ''' right starts SCRL_MDown in mode 1 and left in mode 0, and the data display call runs in
    ''' either case.
    ''' </summary>
    Private Sub SCRL_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SCRL_3.MouseDown, _SCRL_2.MouseDown, _SCRL_1.MouseDown, _SCRL_0.MouseDown
        Dim Index As Integer = Common.CollectionUtility.GetSelectedIndex(eventSender, SCRL)

        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Right Then
            SCRL_MDown(Index, 1)
        End If

        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            SCRL_MDown(Index, 0)

        End If

        DISP_TF_DT_CALL(1, 0)


    End Sub

    ''' <summary>
    ''' Does nothing until InitializeButtons has run and the form has a parent. SCRLMove stays True
    ''' during the moves so P1_Paint skips drawing. For example, an 800x600 form with 24x24 buttons
    ''' puts left at (0,288), right at (776,288), down at (388,576) and up at (388,0).
    ''' </summary>
    Sub SCRL_AllMove()
        Dim rWakuSize As Size
        If SCRL_Init = False Then Exit Sub


        If Me.Parent Is Nothing Then Exit Sub
        rWakuSize = Me.Size


        SCRLMove = True


        Dim ptLeftScroll As Point
        ptLeftScroll.x = 0
        ptLeftScroll.y = rWakuSize.Height / 2 - SCRL(0).Height / 2
        SCRL(0).Location = ptLeftScroll

        Dim ptRightScroll As Point
        ptRightScroll.x = rWakuSize.Width - SCRL(1).Width
        ptRightScroll.y = ptLeftScroll.y
        SCRL(1).Location = ptRightScroll
        Dim ptScrollDown As Point
        ptScrollDown.x = rWakuSize.Width / 2 - SCRL(2).Width / 2
        ptScrollDown.y = rWakuSize.Height - SCRL(2).Height
        SCRL(2).Location = ptScrollDown

        Dim ptScrollUp As Point
        ptScrollUp.X = ptScrollDown.X
        ptScrollUp.y = 0
        SCRL(3).Location = ptScrollUp


        SCRLMove = False


    End Sub


    ''' <summary>
    ''' On Error Resume Next lets a missing resource string leave that control unchanged instead of
    ''' stopping the load. All four scroll buttons share tooltip resource 3866.
    ''' </summary>
    Private Sub WORK_DW_InitString()
        On Error Resume Next
        ToolTip1.SetToolTip(SCRL(3), Common.UpgradeUtility.ResourcesGetString(3866))
        ToolTip1.SetToolTip(SCRL(2), Common.UpgradeUtility.ResourcesGetString(3866))
        ToolTip1.SetToolTip(SCRL(1), Common.UpgradeUtility.ResourcesGetString(3866))
        ToolTip1.SetToolTip(SCRL(0), Common.UpgradeUtility.ResourcesGetString(3866))
        SSCBtm.Text = Common.UpgradeUtility.ResourcesGetString(8231)
        cmdPS.Text = Common.UpgradeUtility.ResourcesGetString(8721)
        SSCBtm.ForeColor = Color.Black
        cmdPS.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Passes cursor type -1 with zero coordinates; in DisplayCursor, -1 is the value that only
    ''' deletes the "Cursor" overlay.
    ''' </summary>
    Private Sub P1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P1.MouseLeave
        If MENU_code = 13 Then Exit Sub

        Dim CLR_x As Common.Vb6Enum_MODULE.CursorType = -1
        Dim curX As Double = 0
        Dim curY As Double = 0
        CROSS_CUR_MOVE(CLR_x, curX, curY)

    End Sub

    ''' <summary>
    ''' The previous "Cursor" overlays are always deleted first, so mode -1 just clears them. The
    ''' colour is 65535 unless pattern mode is on under MENU_code 53, in which case the current
    ''' source's line colour is used. The pen is switched to one pixel in mode 7 and restored on
    ''' exit.
    ''' </summary>
    Public Sub DisplayCursor(ByRef mode As Common.Vb6Enum_MODULE.CursorType, ByRef X As Double, ByRef Y As Double)
        Dim wx1 As Double
        Dim wy1 As Double
        Dim wx2 As Double
        Dim wy2 As Double
        Dim wmx As Double
        Dim wmy As Double
        Dim MX As Double
        Dim MY As Double
        Dim d_col As Integer = 65535

        If SubFileLyoutModule.Config().Custom().PTNMODE = 1 And MENU_code = 53 Then
            d_col = TF_IX(CUR_SOU_NO).L_COL
        End If

        Dim col As Integer = P1DrawWidth
        Dim mode2 As Short = P1DrawMode
        P1DrawWidth = 1
        P1DrawMode = 7

        Disp.AfterDraw.DelItem("Cursor")

        If mode <> -1 Then
            Dim PIC_B As Integer
            Dim PIC_HAN As Single
            Dim PIC_IX As Integer
            Dim List As List(Of String)
            ' When signal display is on, a pick is run at (X, Y). The names of the picked records
            ' are collected once each, sorted, and shown as one text block offset by the cursor's
            ' size converted to millimetres.
            If SigValid And SigDisp Then
                PIC_P.s(0) = 1
                PIC_P.s(1) = 0
                PIC_P.s(2) = 1
                PIC_P.s(3) = -1
                PIC_P.s(4) = -1
                PIC_P.s(5) = 1
                PIC_P.s(6) = 1
                PIC_P.XY(0) = X
                PIC_P.XY(1) = Y
                PIC_P.XY(2) = X
                PIC_P.XY(3) = Y

                Common.StringUtility.PutStr("123469ABCDHWZ", PIC_P.TYP)
                ' Starts as an empty array and is resized to the pick count before PICK_GET fills
                ' it.
                Dim t(-1) As Common.RP0_TBL_MODULE.RP0_TBL
                PIC_IX = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PIC_P)
                List = New List(Of String)
                If PIC_IX > 0 Then

                    Common.ReDim_UTILITY.DoReDim(t, PIC_IX)

                    Common.Declare_Nclstd.PICK_GET(t, PIC_HAN, PIC_B)

                    For Each pick As Common.RP0_TBL_MODULE.RP0_TBL In t
                        Dim p As Common.TFDATA_MODULE.TFDATA
                        Dim i As Integer = ActiveBoardFile.PsgPck.GetPsg(pick.toRecTbl, p)
                        ' Records whose index SafeListIndex rejects are skipped, and a name
                        ' already in the list is not added twice.
                        If ActiveBoardFile.PsgPck.SafeListIndex(i) Then
                            If List.Contains(ActiveBoardFile.PsgPck.GetSName(i)) Then
                                Continue For
                            End If
                            List.Add(ActiveBoardFile.PsgPck.GetSName(i))
                        End If
                    Next
                End If
                List.Sort()
                Disp.AfterDraw.AddString("Cursor", X + Cursor.Size.Width * MmPerDot, Y - Cursor.Size.Height * MmPerDot, String.Join(vbCrLf, List.ToArray), ColorTranslator.FromOle(d_col), New Font(Font.FontFamily, 18))
            End If
            ' The crosshair spans the union of the view extents and the zoom extents. For example,
            ' MX1 = 0 with zx1 = -10 gives wx1 = -10, so the line reaches every visible region.
            ' Mode 1 draws the horizontal line, mode 0 the vertical one and mode 2 both.
            If MX1 > zx1 Then
                wx1 = zx1
            Else
                wx1 = MX1
            End If
            If MY1 > zy1 Then
                wy1 = zy1
            Else
                wy1 = MY1
            End If
            If MX2 < zx2 Then
                wx2 = zx2
            Else
                wx2 = MX2
            End If
            If MY2 < zy2 Then
                wy2 = zy2
            Else
                wy2 = MY2
            End If
            MX = Math.Abs(wx2 - wx1)
            MY = Math.Abs(wy2 - wy1)
            wmx = Math.Max(MX, MY)
            If mode = 1 Or mode = 2 Then
                Disp.AfterDraw.AddRubber("Cursor", wx1, Y, wx2, Y, d_col, 1)
            End If
            If mode = 0 Or mode = 2 Then
                Disp.AfterDraw.AddRubber("Cursor", X, wy1, X, wy2, d_col, 1)
            End If


            P1DrawWidth = col
            P1DrawMode = mode2
        End If
        P1DrawWidth = col
        P1DrawMode = mode2
    End Sub
    ''' <summary>
    ''' Maps the base class's cursor straight onto the drawing control P1.
    ''' </summary>
    Public Overrides Property SCursor() As System.Windows.Forms.Cursor
        Get
            Return P1.Cursor
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            P1.Cursor = value
        End Set
    End Property


    ''' <summary>
    ''' Skipped while this form or the main window is minimised. The old Graphics is disposed before
    ''' the new bitmap is made and the old image only after P1 holds the replacement, so P1 never
    ''' shows a disposed image. The redraw flag makes the next refresh repaint the whole picture.
    ''' </summary>
    Private Sub work_dw_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Me.WindowState = FormWindowState.Minimized Or MIRACLE_1.WindowState = FormWindowState.Minimized Then Exit Sub
        SCRL_AllMove()

        Dim oldImage As System.Drawing.Image = P1.BackgroundImage
        If P1CG IsNot Nothing Then P1CG.Dispose()
        P1.BackgroundImage = New Bitmap(Me.Size.Width, Me.Size.Height)
        P1CG = System.Drawing.Graphics.FromImage(P1.BackgroundImage)
        If oldImage IsNot Nothing Then oldImage.Dispose()


        RP_SourceReDraw = True

    End Sub
    ''' <summary>
    ''' Rebuilds the background bitmap like a resize does, but without the minimise check or the
    ''' button moves, and flags a full redraw.
    ''' </summary>
    Public Sub P1Refresh()

        Dim oldImage As System.Drawing.Image = P1.BackgroundImage
        If P1CG IsNot Nothing Then P1CG.Dispose()
        P1.BackgroundImage = New Bitmap(Me.Size.Width, Me.Size.Height)
        P1CG = System.Drawing.Graphics.FromImage(P1.BackgroundImage)
        If oldImage IsNot Nothing Then oldImage.Dispose()

        RP_SourceReDraw = True


    End Sub
End Class
