' Turns mouse events on the drawing window into actions chosen by the current menu code
' (MENU_code). The module keeps one search rectangle in _cx1.._cy2, which outside code reads
' through CX1..CY2 or sets with SET_SELECT_AREA. The mouse-down and mouse-move handlers fill that
' rectangle from the pointer position and then call shared routines such as SELECT_BOX_DATA_SET
' and GET_3D_DATA. Two-click tasks (box select, zoom box, 3D box, measuring, screen cut) keep
' their first point in wx(0)/wy(0) and a step flag (SELECT_MODE, ZOOM_IN_SW, SEL_ORG_SW) between
' calls, and CMouseMove draws the rubber band from that stored point. CScrolFlg reports whether
' scrolling is allowed in the current menu state, and CMouseUp passes only menu 53 on to the
' pattern-input module.
Imports System.Drawing.Drawing2D
Imports LicenseKey.DesignModuleLicense
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module CMouse_Module

    ''' <summary>
    ''' 検索範囲　X1
    ''' </summary>
    Public ReadOnly Property CX1 As Double
        Get
            Return _cx1
        End Get
    End Property
    ''' <summary>
    ''' Backing fields are written directly by CMouseDown, CMouseMove and SET_SELECT_AREA. Outside
    ''' code can only read them through the properties.
    ''' </summary>
    Private _cx1 As Double

    ''' <summary>
    ''' 検索範囲　X2
    ''' </summary>
    Public ReadOnly Property CX2 As Double
        Get
            Return _cx2
        End Get
    End Property
    Private _cx2 As Double
    ''' <summary>
    ''' 検索範囲　Y1
    ''' </summary>
    Public ReadOnly Property CY1 As Double
        Get
            Return _cy1
        End Get
    End Property
    Private _cy1 As Double
    ''' <summary>
    '''検索範囲　Y2
    ''' </summary>
    Public ReadOnly Property CY2 As Double
        Get
            Return _cy2
        End Get
    End Property
    Private _cy2 As Double

    ''' <summary>
    ''' Copy of the search rectangle, taken by PUSH_SELECT_AREA.
    ''' </summary>
    Private S_CX1 As Double
    Private S_CY1 As Double
    Private S_Cx2 As Double
    Private S_Cy2 As Double

    ''' <summary>
    ''' Stores the four values exactly as given and does not order them. A caller that needs CX1
    ''' &lt;= CX2 and CY1 &lt;= CY2 must pass them already sorted, unlike the two-click paths in
    ''' CMouseDown, which swap the corners themselves.
    ''' </summary>
    Public Sub SET_SELECT_AREA(ByVal cx1 As Double, ByVal cy1 As Double, ByVal cx2 As Double, ByVal cy2 As Double)
        _cx1 = cx1
        _cx2 = cx2
        _cy1 = cy1
        _cy2 = cy2
    End Sub
    ''' <summary>
    ''' Sエリアのバックアップ
    ''' </summary>
    Public Sub PUSH_SELECT_AREA()
        ' The copy is taken from the public properties, so it matches the rectangle exactly as it
        ' stands at the moment of the call.
        S_CX1 = CX1
        S_Cx2 = CX2
        S_CY1 = CY1
        S_Cy2 = CY2
    End Sub
    ''' <summary>
    ''' スクロール対応
    ''' </summary>
    Public Function CScrolFlg() As Boolean
        ' The result starts as True, so any menu state not matched below allows scrolling. Each
        ' blocking rule sets False and exits at once, so the first rule that matches decides the
        ' result.
        CScrolFlg = True
        ' '' ''スクロールOFF判定
        If SubFileLyoutModule.Config().Custom.PTNMODE = 0 Then Exit Function 'デフォルト状態の時はＯＫ

        '''''パターン表のモードでかつ始点未決定の時は不可
        If FileLyoutModule.MENU_code = 53 Then CScrolFlg = False : Exit Function

        '''''ポイントメニュー２５，２６の時は不可
        If (FileLyoutModule.MENU_code = 25 Or FileLyoutModule.MENU_code = 26) And DD_Data_MODULE.Select_Flg Then CScrolFlg = False : Exit Function

        '''''高さ一定配置でかつ始点未決定の時は不可
        If FileLyoutModule.MENU_code = 30 Or FileLyoutModule.MENU_code = 147 Then
            ' For menus 30 and 147, scrolling is blocked only when SEL_MODE_SW is 0 and bid(0) is
            ' positive. If either test fails, none of the later checks can match these codes, so
            ' the result stays True.
            If DD_Data_MODULE.SEL_MODE_SW = 0 Then
                If DD_Data_MODULE.bid(0) > 0 Then
                    CScrolFlg = False
                    Exit Function
                End If
            End If
        End If

        '''付加軸メニュー４９の時は不可
        If FileLyoutModule.MENU_code = 49 Then
            ' Menu 49 blocks scrolling whenever bid(0) is positive, with no further condition.
            If DD_Data_MODULE.bid(0) > 0 Then
                CScrolFlg = False
                Exit Function
            End If
        End If

        'レイヤー情報の時は不可
        If FileLyoutModule.MENU_code = 50 Then
            ' Menu 50 blocks scrolling only while mini window slot 19 is shown.
            If DD_Data_MODULE.mini_win_ON(19) = ShowStatus.Show Then
                CScrolFlg = False
                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' マウスダウン処理
    ''' </summary>
    Public Sub CMouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)
        ' When the menu is 62 and svMenu is 40, the lock check, the right-button cancel and the
        ' Simf guard are all skipped, and the click goes straight on to coordinate handling.
        If FileLyoutModule.MENU_code = 62 And DD_Data_MODULE.svMenu = 40 Then
        Else
            ' While mouse_move_lock_sw is 1, the click is dropped before anything else happens.
            If DD_Data_MODULE.mouse_move_lock_sw = 1 Then Exit Sub
            If FileLyoutModule.MENU_code <> 55 And FileLyoutModule.MENU_code <> 63 Then
                ' In most menus a right click first goes to COMMAND_CANCEL, which reports back
                ' through BB. If BB is 1, the handler ends before any coordinate work. Menus 53,
                ' 179 and 181 are left out so that their own right-button branches below still
                ' run.
                If Button = 2 And FileLyoutModule.MENU_code <> 53 And FileLyoutModule.MENU_code <> 181 And FileLyoutModule.MENU_code <> 179 Then
                    Dim BB As Short
                    COMMAND_CANCEL(BB)
                    If BB = 1 Then Exit Sub
                End If
                ' Menu 181 ignores every click while Simf is 1. Simf is set to 1 at the end of a
                ' successful pin pick in that menu.
                If FileLyoutModule.MENU_code = 181 Then
                    If DD_Data_MODULE.Simf = 1 Then Exit Sub
                End If
            End If
        End If
        ' For every menu except 53, the coordinates pass through ZAHYO_SCALE_TO_KARI before the 3D
        ' query and the menu cases below use them.
        If FileLyoutModule.MENU_code <> 53 Then
            ZAHYO_SCALE_TO_KARI(X, Y, FM0, Button)
        End If
        ' Scratch value used to swap corners when a rectangle is put in order.
        Dim ifl As Single
        '''''''''3D点指定して表示
        Dim _3D As Single
        ' In 3D mode 1 with window slot 31 shown, a square of half-width D3_HABA around the click
        ' becomes the search rectangle. For example, a click at (100, 50) with D3_HABA of 2
        ' searches x 98..102 and y 48..52. A positive result from GET_3D_DATA is stored in D3_PP
        ' and starts the 3D window's timer.
        If DD_Data_MODULE.D3_mode = 1 And DD_Data_MODULE.mini_win_ON(31) = ShowStatus.Show Then
            _cx1 = X - DD_Data_MODULE.D3_HABA
            _cy1 = Y - DD_Data_MODULE.D3_HABA
            _cx2 = X + DD_Data_MODULE.D3_HABA
            _cy2 = Y + DD_Data_MODULE.D3_HABA
            _3D = 0
            GET_3D_DATA(_3D)
            If _3D > 0 Then
                DD_Data_MODULE.D3_PP = _3D
                DISP_3D.Timer1.Enabled = True
            End If
            ' The click position saved here is what CMouseMove compares against, so a hover query
            ' runs only after the pointer moves more than 2 units away.
            DD_Data_MODULE.wx(10) = X
            DD_Data_MODULE.wy(10) = Y
            work_dw.KOKO.Left = X
            ' The KOKO marker is placed 11 dot sizes below the point.
            work_dw.KOKO.Top = Y + 11 * DOT1_SIZE
            work_dw.KOKO.Visible = True
        End If

        ' ZEN_X/ZEN_Y hold the last click. Menu 32 in CMouseMove shows the pointer's offset from
        ' this point.
        ZEN_X = X : ZEN_Y = Y
        ' Codes 40 through 53 are handed to CMouseDown_add, and the Select below is skipped for
        ' them.
        If MENU_code >= 40 And MENU_code < 54 Then
            CMouseDown_add(Button, Shift, X, Y, FM0)
            Exit Sub
        End If
        ' The Select is split by code range. Cases with empty bodies do nothing for that code.
        Select Case MENU_code
            Case Is <= 54
                Select Case MENU_code
                    Case Is <= 30
                        Select Case MENU_code
                            Case 23
                                ' Menu 23 acts only while SELECT_MODE is positive.
                                If SELECT_MODE > 0 Then
                                    If Button = 1 Then
                                        ' With SEL_MODE_SW set to 1, a box select takes two left
                                        ' clicks. The first moves SELECT_MODE from 1 to 2 and
                                        ' stores a corner. The second moves it to 3, which resets
                                        ' it to 1 and runs the selection.
                                        If SEL_MODE_SW = 1 Then
                                            SELECT_MODE = SELECT_MODE + 1
                                            Select Case SELECT_MODE
                                                Case 2
                                                    work_dw.P1Graphics.DrawWidth = 1
                                                    ' The first corner goes into wx(0)/wy(0) as well,
                                                    ' because CMouseMove redraws the rubber box from
                                                    ' there and the second click rebuilds the rectangle
                                                    ' from it.
                                                    _cx1 = X : _cy1 = Y
                                                    wx(0) = X : wy(0) = Y
                                                    ' Menus stay locked between the two clicks so that
                                                    ' the pending box cannot be left half done.
                                                    MENU_LOCK_ON()
                                                    MSG_DISP(9)
                                                Case 3
                                                    MENU_LOCK_OFF()
                                                    SELECT_MODE = 1
                                                    ' The rubber box is redrawn with the last corner
                                                    ' that CMouseMove stored in wx(1)/wy(1). This
                                                    ' happens before the rectangle is rebuilt from the
                                                    ' click.
                                                    DISP_HAKO_7(1, CX1, CY1, wx(1), wy(1))
                                                    _cx1 = wx(0) : _cy1 = wy(0)
                                                    _cx2 = X : _cy2 = Y
                                                    ' The corners are swapped so that CX1 <= CX2 and CY1
                                                    ' <= CY2. For example, a first click at (10, 40) and
                                                    ' a second at (30, 20) give x 10..30 and y 20..40.
                                                    If _cx1 > _cx2 Then ifl = _cx1 : _cx1 = _cx2 : _cx2 = ifl
                                                    If _cy1 > _cy2 Then ifl = _cy1 : _cy1 = _cy2 : _cy2 = ifl
                                                    SELECT_BOX_DATA_SET(SEL_ZUKEI_TYP, 0, 0)
                                                    MSG_DISP(10)
                                            End Select
                                        Else
                                            ' Outside box mode, one click makes a zero-size
                                            ' rectangle at the point, so SELECT_BOX_DATA_SET
                                            ' receives a single point.
                                            SELECT_MODE = 1
                                            MENU_LOCK_OFF()
                                            _cx1 = X : _cy1 = Y
                                            _cx2 = _cx1 : _cy2 = _cy1
                                            SELECT_BOX_DATA_SET(SEL_ZUKEI_TYP, 0, 0)
                                            MSG_DISP(15)
                                        End If
                                    Else
                                        ' A right click in box mode steps SELECT_MODE back one.
                                        ' Coming from 2 (first corner pending) it lands on 1, and
                                        ' only the box is erased. Any other value also clears the
                                        ' selection and resets bid(0), SEL_SP(0) and BC_PP.
                                        If SEL_MODE_SW = 1 Then
                                            SELECT_MODE = SELECT_MODE - 1
                                            DISP_HAKO_7(0, 1, 1, 1, 1)
                                            MENU_LOCK_OFF()
                                            Select Case SELECT_MODE
                                                Case 1
                                                Case Else
                                                    SELECT_DATA_clear(1)
                                                    SELECT_MODE = 1
                                                    bid(0) = 0
                                                    SEL_SP(0) = 0
                                                    BC_PP = -1
                                            End Select
                                            MSG_DISP(8)
                                        Else
                                            ' Outside box mode, a right click always clears the
                                            ' whole selection and sets UCHI_FIND_SW to -1.
                                            UCHI_FIND_SW = -1
                                            SELECT_DATA_clear(1)
                                            SELECT_MODE = 1
                                            bid(0) = 0
                                            SEL_SP(0) = 0
                                            BC_PP = -1
                                            MSG_DISP(7)
                                        End If
                                    End If
                                End If

                            Case 24
                            Case 25
                            Case 26
                            Case 27
                            Case 28
                            Case 29
                            Case 30
                        End Select

                    Case 31
                        ' The raw button, shift and window values and the converted point are
                        ' saved in Prp_ZTSI/Prp_ZTSS before the selection changes.
                        Prp_ZTSI(0) = Button : Prp_ZTSI(1) = Shift : Prp_ZTSI(2) = FM0
                        Prp_ZTSS(0) = X : Prp_ZTSS(1) = Y
                        ' If something is already selected, its block is redrawn with mode 0 over
                        ' RP_TBL_CNT + 1 entries, and CMD_GO is disabled.
                        If SEL_SP(0) > 0 Then
                            CDISP_BLOCK(0, RP_TBL_CNT + 1, 0, 0, 0)
                            HOLE_OTHR.CMD_GO.Enabled = False
                        End If
                        _cx1 = X
                        _cy1 = Y
                        DISP_SEL_INIT()
                        SEL_MODE_SW = 0
                        ' The selection runs over all figure kinds, filtered by Prp_ZTyp.
                        SELECT_BOX_DATA_SET("ALL", 0, Prp_ZTyp)
                        wx(11) = -1
                        ' The line data of PData(0) is reset only when SELECT_BOX_DATA_SET left
                        ' nothing selected.
                        If SEL_SP(0) = 0 Then PData(0).ResetLine()
                        ' While window slot 12 is shown, its parameter panel is hidden, the BLINK
                        ' and DLWD overlay items are removed, and its timer is started.
                        If mini_win_ON(12) = ShowStatus.Show Then
                            HOLE_OTHR.IpPara.Visible = False
                            work_dw.Disp.AfterDraw.DelItem("BLINK")
                            work_dw.Disp.AfterDraw.DelItem("DLWD")
                            HOLE_OTHR.Timer1.Enabled = True
                        End If

                    Case 32
                    Case 33
                    Case 34
                    Case 35
                    Case 36
                    Case 37
                    Case 38
                    Case 39
                End Select
            Case Is > 54
                Select Case MENU_code
                    Case 55
                        If Button = 1 Then
                            ' A left click first clears any conduction display left from the
                            ' previous pick.
                            If mdlPTN_Input.ConCt > 0 Then mdlPTN_Input.DisConduction(0, -1)
                            ' The previously painted block is redrawn with mode 0 when the drag
                            ' flag is 1 or the result table is not empty.
                            If DD_Data_MODULE.DRAG_FF_SW = 1 Or DD_Data_MODULE.RP_TBL_CNT >= 0 Then
                                CDISP_BLOCK(0, RP_TBL_CNT + 1, 0, 0, 0) 'P_TBL.PTR.CNTで塗り完了
                            End If
                            ' The wait cursor and DoEvents let the window repaint before
                            ' CppDrcPckAll runs its search at the click point.
                            work_dw.P1.Cursor = Cursors.WaitCursor
                            MSG_DISP(173)
                            ''''''２ピン迄有効
                            Application.DoEvents()
                            Dim cnt As Integer
                            ' The call returns a hit count. RP_TBL_CNT becomes count - 1, so zero
                            ' hits gives -1, and the else branch below then blanks the six labels.
                            cnt = DataSet.Instance().CppFacade.CppDrcPckAll(ACT_SOU_NO, 0, X, Y) 'RP_TBL.PTR.CNTに返り/返り数

                            ' The cursor is restored from a resource. It falls back to WCursor if
                            ' it came back as the default cursor while DMPoint is 1.
                            work_dw.P1.Cursor = UpgradeUtility.ResourcesGetCursor("Cursor0.cur")
                            If work_dw.P1.Cursor = Cursors.Default And DD_Data_MODULE.DMPoint = 1 Then work_dw.P1.Cursor = WCursor
                            MSG_DISP(153)
                            RP_TBL_CNT = cnt - 1
                            '''''''''''図面サイン該当座標の罫線利用
                            If RP_TBL_CNT >= 0 Then
                                Dim bsr As Integer
                                ' RP_TBL is sized to RP_TBL_CNT as its upper bound before
                                ' DRCPCK_GET fills it.
                                ReDim_UTILITY.DoReDim(RP_TBL, RP_TBL_CNT, False)
                                Call DRCPCK_GET(RP_TBL)
                                bsr = mdlPTN_Input.SetSigFile()
                                DD_Data_MODULE.DRAG_FF_SW = 1
                                ' The block is painted with mode 10 when the license IsDC flag is
                                ' set and SigCol is 3, and with mode 1 otherwise.
                                If FilePackage.FileLyoutModule.License.IsDC And SubFileLyoutModule.Config().View.SigCol = 3 Then
                                    CDISP_BLOCK(10, RP_TBL_CNT + 1, 0, 0, 0)
                                Else
                                    CDISP_BLOCK(1, RP_TBL_CNT + 1, 0, 0, 0)
                                End If
                                ' The net view is filled using the value that SetSigFile returned.
                                NET_VWIE_SET(X, Y, RP_TBL_CNT, bsr)
                                NET_VWIE.Timer1.Enabled = True
                                mdlPTN_Input.DispBranch(1)
                                ' ConCt is reset to 0 before StrConduction starts a new conduction
                                ' display.
                                mdlPTN_Input.ConCt = 0
                                mdlPTN_Input.StrConduction()
                            Else
                                For I As Short = 0 To 5
                                    NET_VWIE.LB(I).Text = ""
                                    NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB(I), "")
                                Next
                            End If
                        Else
                            ' A right click leaves the menu. The conduction display and the
                            ' selection are cleared only when ConCt is positive and Concn is 0.
                            ' The cancel, window closing and menu reset to 999 always happen.
                            If mdlPTN_Input.ConCt > 0 And FilePackage.FileLyoutModule.Concn = 0 Then
                                mdlPTN_Input.DisConduction(0, -1)
                                mdlPTN_Input.ConCt = 0
                                DD_Data_MODULE.DRAG_FF_SW = 0
                                SEL_SP(0) = 0
                                bid(0) = 0
                            End If
                            Dim n As Short
                            COMMAND_CANCEL(n)
                            NET_VWIE.Close()
                            frmPTN_PhLay.Close()
                            MENU_LOCK_OFF()
                            MENU_code = 999
                            MSG_DISP(999)
                            MENU_NAME_DISP()
                            work_dw.P1.Cursor = WCursor
                        End If
                    Case 63
                        ' The zoom box takes two left clicks. ZOOM_IN_SW is 1 while waiting for
                        ' the first corner and 2 while waiting for the second.
                        If Button = 1 Then
                            If ZOOM_IN_SW = 1 Then
                                ZOOM_IN_SW = 2
                                work_dw.P1Graphics.DrawWidth = 1
                                If ZOOMSW = 1 Then
                                    ZOOM_WAKU(2)
                                End If
                                _cx1 = X : _cy1 = Y
                                wx(0) = X : wy(0) = Y
                                If MENU_code <> 86 Then MSG_DISP(16)
                            Else
                                ' ZOOM_IN_SW returns to 1 before the size check, so a box that is
                                ' too small still leaves the next click starting a new box.
                                ZOOM_IN_SW = 1
                                _cx1 = wx(0)
                                _cy1 = wy(0)
                                _cx2 = X : _cy2 = Y
                                If _cx1 > _cx2 Then ifl = _cx1 : _cx1 = _cx2 : _cx2 = ifl
                                If _cy1 > _cy2 Then ifl = _cy1 : _cy1 = _cy2 : _cy2 = ifl
                                DISP_HAKO_7(1, CX1, CY1, X, Y)
                                Draw_XY.flg = False
                                ' A box narrower than two dot sizes in either direction ends here
                                ' without zooming.
                                If CX2 - CX1 < DOT1_SIZE * 2 Or CY2 - CY1 < DOT1_SIZE * 2 Then Exit Sub
                                ' The new view is centred on the middle of the ordered box.
                                ViewPoint = New PointF(CSng((_cx1 + _cx2) / 2), CSng((_cy1 + _cy2) / 2))
                                ' The box's height-to-width ratio is compared with the window's. A
                                ' box relatively taller than the window fits its height, and any
                                ' other box fits its width. BAI is the full drawing extent divided
                                ' by the box extent, times 0.5. For example, a Y range of 200 and
                                ' a box height of 20 give a BAI of 5.
                                If (CY2 - CY1) / (CX2 - CX1) > w_height / w_width Then
                                    BAI = CSng((FilePackage.FileLyoutModule.Y_MAX - FilePackage.FileLyoutModule.Y_MIN) / (CY2 - CY1) * 0.5)
                                Else
                                    BAI = CSng((FilePackage.FileLyoutModule.X_MAX - FilePackage.FileLyoutModule.X_MIN) / (CX2 - CX1) * 0.5)
                                End If
                                LOAD_MENU_STATE()
                                WIN_MODE_BACK(1)
                                ZOOM_out_prc()
                            End If
                        Else
                            ' A right click abandons the zoom box and goes back to the
                            ' first-corner step. It also moves M_MONI_SW from 2 to 1.
                            ZOOM_IN_SW = 1
                            _cx1 = wx(0)
                            _cy1 = wy(0)
                            Draw_XY.flg = False
                            DRAG_FF_SW = 0
                            LOAD_MENU_STATE()
                            WIN_MODE_BACK(1)
                            If M_MONI_SW = 2 Then M_MONI_SW = 1
                        End If
                    Case 86
                        If Button = 1 Then
                            ' This is the same two-click box as menu 63, but the box is used to
                            ' query 3D data instead of zooming.
                            If ZOOM_IN_SW = 1 Then
                                ZOOM_IN_SW = 2
                                work_dw.P1Graphics.DrawWidth = 1
                                _cx1 = X : _cy1 = Y
                                wx(0) = X : wy(0) = Y
                                MENU_LOCK_ON()
                            Else
                                ZOOM_IN_SW = 1
                                MENU_LOCK_OFF()
                                _cx1 = wx(0)
                                _cy1 = wy(0)
                                _cx2 = X : _cy2 = Y
                                If _cx1 > _cx2 Then ifl = _cx1 : _cx1 = _cx2 : _cx2 = ifl
                                If _cy1 > _cy2 Then ifl = _cy1 : _cy1 = _cy2 : _cy2 = ifl
                                Draw_XY.flg = False
                                If MENU_code = 86 Then
                                    _3D = 0
                                    ' GET_3D_DATA searches the ordered box. A positive result sets
                                    ' D3_PP and D3_mode to 0, then either opens DISP_3D or
                                    ' refreshes it through its timer. The menu state is restored
                                    ' whether or not anything was found.
                                    GET_3D_DATA(_3D)
                                    If _3D > 0 Then
                                        DD_Data_MODULE.D3_PP = _3D
                                        DD_Data_MODULE.D3_mode = 0
                                        If DD_Data_MODULE.mini_win_ON(31) = ShowStatus.Hide Then
                                            WindowShow(DISP_3D, MIRACLE_1)
                                            ' DISP_3D is centred vertically on the primary screen.
                                            ' For example, a screen height of 1080 and a form
                                            ' height of 400 give a Top of 340.
                                            DISP_3D.Top = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - DISP_3D.Height) / 2)
                                        Else
                                            DISP_3D.Timer1.Enabled = True
                                        End If
                                        ' The toggle buttons are reset to the grey OLE colour
                                        ' &HC0C0C0.
                                        For I As Short = 0 To 1
                                            DISP_3D.H_SW(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                                        Next
                                        For I As Short = 0 To 2
                                            DISP_3D.HH(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                                        Next
                                    End If
                                    LOAD_MENU_STATE()
                                    WIN_MODE_BACK(1)
                                End If
                            End If
                        Else
                            ' A right click cancels the box, unlocks the menus and returns to the
                            ' first-corner step.
                            ZOOM_IN_SW = 1
                            MENU_LOCK_OFF()
                            _cx1 = wx(0)
                            _cy1 = wy(0)
                            Draw_XY.flg = False
                            DRAG_FF_SW = 0
                            LOAD_MENU_STATE()
                            WIN_MODE_BACK(1)
                            If M_MONI_SW = 2 Then M_MONI_SW = 1
                        End If

                    Case 100
                        If Button = 1 Then
                            ' With Measure checked, each click alternates on SEL_ORG_SW. The first
                            ' click clears the selection and stores the start point in wx(0) and
                            ' Fpx/Fpy. The second stores the end point in Spx/Spy and draws a
                            ' white BLINK line to wx(1), the last rubber-band point that
                            ' CMouseMove saved.
                            If HOLE_OTHR.Measure.CheckState = CheckState.Checked Then
                                work_dw.Disp.AfterDraw.DelItem("BLINK")
                                If SEL_ORG_SW = 0 Then
                                    HOLE_OTHR.Measure.Enabled = False
                                    SELECT_DATA_clear(1)
                                    DISP_SEL_INIT()
                                    SEL_ORG_SW = 1
                                    REDRAW_WIN()
                                    wx(0) = X : wy(0) = Y
                                    Fpx = X
                                    Fpy = Y
                                    MSG_DISP(67)
                                    Exit Sub
                                Else
                                    Spx = X : Spy = Y
                                    HOLE_OTHR.Timer2.Enabled = True
                                    work_dw.Disp.AfterDraw.AddLine("BLINK", wx(0), wy(0), wx(1), wy(1), RGB(255, 255, 255), 1)
                                    HOLE_OTHR.Measure.Enabled = True
                                    MSG_DISP(66)
                                    SEL_ORG_SW = 0
                                    Exit Sub
                                End If
                            End If
                            ' When measuring is off, a click at the first step with an existing
                            ' selection clears it before a new pick.
                            If SEL_ORG_SW = 0 And SEL_SP(0) > 0 Then
                                HOLE_OTHR.Timer2.Enabled = False
                                SELECT_DATA_clear(1)
                                ' With DispAllways set, the redraw runs with REDRAW_LOCK_SW held
                                ' at 1 and released afterwards.
                                If Global_Data_MODULE.DispAllways Then
                                    REDRAW_LOCK_SW = 1
                                    DISP_TF_DT_CALL(1, 0)
                                    REDRAW_LOCK_SW = 0
                                End If
                                If DRAG_FF_SW = 2 Then work_dw.Disp.AfterDraw.DelItem("BLINK")
                                SEL_SP(0) = 0
                                DRAG_FF_SW = 0
                                bid(0) = 0
                                HOLE_OTHR.LL(0).Text = ""
                                HOLE_OTHR.LL(1).Text = ""
                                HOLE_OTHR.CMD_MNext.Visible = False
                                NX_flg = 0
                            End If
                            ' A zero-size rectangle at the click is used as a point pick.
                            _cx1 = X : _cy1 = Y
                            _cx2 = X : _cy2 = Y
                            If SEL_ORG_SW = 0 Then
                                DISP_SEL_INIT()
                                Fpx = X
                                Fpy = Y
                            End If
                            If SEL_ORG_SW <> 0 Then
                                If DRAG_FF_SW = 1 Then DRAG_FF_SW = 0
                                Spx = X : Spy = Y
                            End If
                            NX_flg = 0
                            SELECT_BOX_DATA_SET("ALL", 0, Prp_ZTyp)
                            wx(11) = -1
                            If SEL_SP(1) = -1 Then  '' 点指定
                                DISP_SEL_INIT()
                                Exit Sub
                            ElseIf SEL_SP(0) = SEL_ORG_SW Then
                                Exit Sub
                            End If
                            If SEL_ORG_SW = 0 Then
                                ' The picked element in PData(0) is copied into PData(1) as the
                                ' start reference. The pen is then set to XOR for the rubber band
                                ' that CMouseMove draws from wx(0).
                                For I1 As Short = 0 To 4
                                    PData(1).RLINEs(I1) = PData(0).RLINEs(I1)
                                Next
                                PData(1).CODE = PData(0).CODE
                                PData(1).TYP = PData(0).TYP
                                PData(1).Index = PData(0).Index
                                PData(1).PrtTyp = PData(0).PrtTyp
                                PData(1).RTYPE = PData(0).RTYPE
                                wx(0) = X : wy(0) = Y
                                work_dw.P1Graphics.DrawMode = Vb6DrawMode.XorPen
                                work_dw.P1Graphics.DrawWidth = 1
                                SEL_ORG_SW = 1
                                MSG_DISP(67)
                                Exit Sub
                            Else
                                ' The second pick finishes the measurement. SEL_ORG_SW goes back
                                ' to 0, bid(0) is set to 1, and the timer is started.
                                SEL_ORG_SW = 2 'クリックで終点決定
                                DRAG_FF_SW = 0
                                HOLE_OTHR.Timer2.Enabled = True
                                SEL_ORG_SW = 0
                                bid(0) = 1
                                MSG_DISP(66)
                                Exit Sub
                            End If
                        Else
                            ' A right click at step 1 drops the pending first pick.
                            If SEL_ORG_SW = 1 Then
                                SELECT_DATA_clear(1)
                                DISP_SEL_INIT()
                                Exit Sub
                            End If
                        End If
                    Case 116
                        If Button = 1 Then
                            ' The capture region takes two left clicks. The first records the
                            ' screen cursor position, not X/Y, in x0/y0, and switches to pixel
                            ' scale so that CMouseMove can size the hako frame.
                            If SEL_ORG_SW = 0 Then
                                work_dw.hako.Visible = False
                                MIRACLE_1.ScrollSkip = True
                                MENU_LOCK_ON()
                                work_dw.P1Graphics.ScaleMode = Vb6ScaleMode.Pixel
                                x0 = Cursor.Position.X : y0 = Cursor.Position.Y
                                SEL_ORG_SW = 1
                            Else
                                If x0 > X Then ifl = x0 : x0 = X : X = ifl
                                If y0 > Y Then ifl = y0 : y0 = Y : Y = ifl
                                ' A region smaller than 2 in either direction is ignored, and the
                                ' handler stays waiting for the second click.
                                If Math.Abs(X - x0) < 2 Or Math.Abs(Y - y0) < 2 Then Exit Sub
                                ' The pixels under the hako frame are copied from the screen,
                                ' inset by 1 pixel on each side to leave out its border. For
                                ' example, a 100 by 50 frame gives a 98 by 48 image.
                                Dim p As Point = work_dw.PointToScreen(work_dw.hako.Location)
                                Dim sz As Size = work_dw.hako.Size
                                p.Offset(1, 1)
                                sz = Size.Subtract(sz, New Size(2, 2))
                                CUT.SARA.Image = New Bitmap(sz.Width, sz.Height)
                                Dim g As Graphics = Graphics.FromImage(CUT.SARA.Image)
                                g.CopyFromScreen(p, New Point(0, 0), sz)
                                g.DrawImage(CUT.SARA.Image, New Point(0, 0))
                                g.Dispose()
                                ' After CUTV_REGST, the user scale is restored with MY2 given
                                ' before MY1, the same call used on cancel.
                                CUTV_REGST()
                                SEL_ORG_SW = 0
                                skip_sw = 0
                                MENU_LOCK_OFF()
                                work_dw.P1Graphics.ScaleMode = Vb6ScaleMode.User
                                work_dw.P1Graphics.Scale(MX1, MY2, MX2, MY1, Vb6ScaleMode.User)
                            End If
                        Else
                            ' A right click at step 0 closes CUT. At step 1 it only cancels the
                            ' region and restores the scale.
                            If SEL_ORG_SW = 0 Then
                                CUT.Close()
                                work_dw.hako.Visible = False
                                MENU_LOCK_OFF()
                            Else
                                SEL_ORG_SW = 0
                                work_dw.hako.Visible = False
                                work_dw.P1Graphics.Scale(MX1, MY2, MX2, MY1, Vb6ScaleMode.User)
                                MENU_LOCK_OFF()
                            End If
                        End If

                    Case 104     '手動リベ
                    Case 105     '手動リベ
                    Case 110     '手動入力
                    Case 111     '手動入力
                    Case 179
                        If Button = 1 Then
                            PickPrt(X, Y)
                            ' A positive crctb after PickPrt means a part was hit. The count is
                            ' reset and the first result rctb(0) is shown as the net with NET_DSP
                            ' set to 2. If nothing was hit, the code beeps.
                            If mdlPTN_Input.crctb > 0 Then
                                mdlPTN_Input.crctb = 0
                                mdlPTN_Input.DispNet(1)
                                Global_Data_MODULE.crats = 0
                                FilePackage.FileLyoutModule.NET_PREC(0) = mdlPTN_Input.rctb(0)
                                FilePackage.FileLyoutModule.NET_DSP = 2
                                mdlPTN_Input.DispNet(0)
                            Else
                                Beep()
                            End If
                        Else
                            ' A right click clears the picked list and the net display, then calls
                            ' SetPNetCmd.
                            mdlPTN_Input.crctb = 0
                            mdlPTN_Input.DispNet(1)
                            Global_Data_MODULE.crats = 0
                            mdlPTN_Input.SetPNetCmd()
                        End If
                    Case 181
                        If DD_Data_MODULE.Simf Then
                            Exit Sub
                        End If
                        ' rctb is grown so that index crctb exists for CppDrcPckPin3 to fill. The
                        ' existing entries are kept.
                        ReDim Preserve mdlPTN_Input.rctb(mdlPTN_Input.crctb)

                        Dim PN As Short
                        Dim EN As Short
                        Dim I_Cnt As Integer
                        Dim PSR_Dist As Single
                        Dim Sub_name As String
                        Dim sBasName As String
                        ' A left click searches from PN 1, and a right click from PL_TBL(0).PNo -
                        ' 1.
                        If Button = 1 Then PN = 1 Else PN = BoadFileModule.PL_TBL(0).PNo - 1

                        I_Cnt = 4  'ピン検索する
                        ' The search distance is DOT1_SIZE times SYS_PARA(5).
                        PSR_Dist = DOT1_SIZE * SYS_PARA(5)
                        Dim dwkTyp As Short = 0
                        ' Any non-zero return ends handling without adding an entry.
                        Select Case DataSet.Instance().CppFacade.CppDrcPckPin3(PN, CDbl(X), CDbl(Y), I_Cnt, dwkTyp, EN, PSR_Dist, mdlPTN_Input.rctb(mdlPTN_Input.crctb))
                            Case 0

                            Case Else
                                Exit Sub

                        End Select

                        '同一枝はｽｷｯﾌﾟ
                        For CP_ As Short = 0 To mdlPTN_Input.crctb - 1
                            ' A hit whose psr and bsr match an earlier entry counts as the same
                            ' branch and is dropped. crctb is not advanced, so the next click
                            ' reuses the same slot.
                            If mdlPTN_Input.rctb(CP_).psr = PSR_Dist And mdlPTN_Input.rctb(CP_).bsr = mdlPTN_Input.rctb(mdlPTN_Input.crctb).bsr Then
                                Exit Sub
                            End If
                        Next

                        ''''''subtypeライン配列のセット
                        BoadFileModule.TFDT = BoadFileModule.BTF_DT(CInt(PSR_Dist))
                        If BoadFileModule.TFDT.R(7) = -1 Then  ''連結部品有りのとき,返りは-1
                            Exit Sub
                        Else
                            If DD_Data_MODULE.Simf Then Exit Sub

                            GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                            ' When the first character code is 0, the number in R(7) is
                            ' used. Str puts a leading space before a positive number (7 gives
                            ' " 7"), and Trim removes it. Otherwise up to 7 characters are
                            ' read, stopping at the first 0.
                            If WW1(0).c(0) = 0 Then
                                Sub_name = Trim(Str(BoadFileModule.TFDT.R(7)))
                            Else
                                Sub_name = ""
                                For II1 As Short = 0 To 6
                                    If WW1(0).c(II1) = 0 Then
                                        Exit For
                                    Else
                                        Sub_name = Sub_name & Chr(WW1(0).c(II1))
                                    End If
                                Next
                            End If
                        End If
                        ' The base name is read from the TF_DT record at the hit's bsr, up to 50
                        ' characters, stopping at the first zero.
                        BoadFileModule.TFDT = BoadFileModule.TF_DT(mdlPTN_Input.rctb(mdlPTN_Input.crctb).bsr)
                        ''ピン名
                        GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                        sBasName = ""
                        For II1 As Short = 0 To 49
                            If WW1(0).c(II1) = 0 Then
                                Exit For
                            Else
                                sBasName = sBasName & Chr(WW1(0).c(II1))
                            End If
                        Next
                        ''ネット名
                        Dim NetP_ As Short
                        ' NETS(0).X holds the net count, and entries 1 to X are searched for a
                        ' matching ref and TAN pair. When none matches, the loop leaves NetP_ at X
                        ' + 1, which the check below reports as an error.
                        With BoadFileModule.NETS(0)
                            For NetP_ = 1 To .X
                                If BoadFileModule.NETS(NetP_).ref_String = sBasName And BoadFileModule.NETS(NetP_).TAN_String = Sub_name Then
                                    Exit For
                                End If
                            Next
                            If NetP_ > CShort(.X) Then
                                MsgBox(ResourcesGetString(7272) & "  (" & sBasName & "-" & Sub_name & ")", , "エラー")
                                Exit Sub
                            End If
                        End With
                        ' The two parts are joined as base, then "-", then sub.
                        Sub_name = sBasName & "-" & Sub_name

                        'Sim1_in.tmpに親枝を出力する
                        Call FileOpen(1, PUT_DIR & "Sim1_in.tmp", OpenMode.Output)
                        PrintLine(1, Sub_name)
                        Call FileClose(1)

                        ' SimPin grows in parallel with rctb. Incrementing crctb commits the pick.
                        ' Simf = 1 makes later clicks in menu 181 return early until Simf is
                        ' cleared.
                        DispData(1, mdlPTN_Input.rctb, 2, 0, 0, True, True, True, 0, -1, mdlPTN_Input.crctb)
                        ReDim Preserve SimPin(mdlPTN_Input.crctb)
                        SimPin(mdlPTN_Input.crctb) = Sub_name
                        mdlPTN_Input.crctb = mdlPTN_Input.crctb + 1
                        Simf = 1
                    Case Else

                End Select


        End Select
    End Sub
    Public Sub CMouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)
        ' A "No" cursor is replaced with SVDWPoint on every move event, including the ones skipped
        ' below.
        If Windows.Forms.Cursor.Current = Cursors.No Then Windows.Forms.Cursor.Current = SVDWPoint
        Dim XX As Double, YY As Double
        ' The static counter means only every second move event is processed. Event 1 is skipped,
        ' event 2 is handled and resets the counter, event 3 is skipped, and so on.
        Static br As Short

        br += 1
        ' XX/YY keep the raw coordinates from before conversion. Menu 55 uses them.
        XX = X
        YY = Y
        Dim col As Integer, drmd As Short
        If br < 2 Then Exit Sub
        br = 0

        '''''''''3D点指定して表示
        Dim _3D As Single
        ' In 3D mode 2 with window slot 31 shown, a hover query runs only when the pointer is more
        ' than 2 units from wx(10)/wy(10) on either axis, so small jitter does not trigger a new
        ' query.
        If DD_Data_MODULE.D3_mode = 2 And DD_Data_MODULE.mini_win_ON(31) = ShowStatus.Show Then
            If Math.Abs(DD_Data_MODULE.wx(10) - X) > 2 Or Math.Abs(DD_Data_MODULE.wy(10) - Y) > 2 Then
                _cx1 = X - DD_Data_MODULE.D3_HABA
                _cy1 = Y - DD_Data_MODULE.D3_HABA
                _cx2 = X + DD_Data_MODULE.D3_HABA
                _cy2 = Y + DD_Data_MODULE.D3_HABA
                _3D = 0
                GET_3D_DATA(_3D)
                If _3D > 0 Then
                    DD_Data_MODULE.D3_PP = _3D
                    DISP_3D.Timer1.Enabled = True
                End If
                DD_Data_MODULE.wx(10) = X
                DD_Data_MODULE.wy(10) = Y
                work_dw.KOKO.Left = X
                work_dw.KOKO.Top = Y + 11 * DOT1_SIZE
                work_dw.KOKO.Visible = True
            End If
        End If
        ' REDRAW_DRAG_OFF_SW of 1 selects colour 0 and draw mode 13. Otherwise the colour is white
        ' and the draw mode is 7. Menu 100 uses col for its rubber band.
        If REDRAW_DRAG_OFF_SW = 1 Then
            col = 0
            drmd = 13
        Else
            col = RGB(255, 255, 255)
            drmd = 7
        End If
        work_dw.P1Graphics.DrawMode = drmd

        ' Menu 62 with svMenu 40 bypasses the lock check, the same as in CMouseDown. The lock
        ' check comes after the 3D hover and the draw-mode setup, so those still run while locked.
        If MENU_code = 62 And svMenu = 40 Then
        ElseIf mouse_move_lock_sw = 1 Then
            Exit Sub
        End If

        CROSS_CUR_MOVE(CursorType.Kurosu, X, Y)

        ' The "MM" overlay item is removed on every processed move, so each menu below draws its
        ' rubber band from scratch.
        work_dw.Disp.AfterDraw.DelItem("MM")
        If MENU_code <> 53 Then
            ZAHYO_SCALE_TO_KARI(X, Y, FM0, Button)
        End If
        ' ViewPoint follows the pointer after conversion.
        ViewPoint = New PointF(X, Y)
        Scroll_FM0 = FM0
        If MENU_code < 40 Then

            Select Case MENU_code

                Case 23
                    If SEL_MODE_SW = 1 Then
                        ' SELECT_MODE 2 means the first corner is placed. The box is drawn from
                        ' wx(0), and the pointer is kept in wx(1) so the second click can erase
                        ' it.
                        If SELECT_MODE = 2 Then
                            _cx1 = wx(0) : _cy1 = wy(0)
                            DISP_HAKO_7(1, CX1, CY1, X, Y)
                            wx(1) = X
                            wy(1) = Y
                        End If
                    End If

                Case 24
                Case 25
                Case 26
                Case 27
                Case 28
                Case 29
                Case 30
                Case 31

                Case 32

                    ' The cross cursor and coordinate readout update only while the cursor is
                    ' WCursor.
                    If work_dw.P1.Cursor Is WCursor Then
                        If REDRAW_DRAG_OFF_SW = 0 Then
                            CROSS_CUR_MOVE(CursorType.Kurosu, X, Y)
                        Else
                            CROSS_CUR_MOVE(-1, X, Y)
                        End If
                        ''座標表示
                        If mini_win_ON(15) = ShowStatus.Show Then
                            ' The first two fields are relative to TF_IX(0).KGX/KGY and the last
                            ' two to the last click. With the "###0.00" format, 3.5 shows as
                            ' "3.50".
                            ONE_P.zh(0).Text = VB6.Format(X - TF_IX(0).KGX, "###0.00")
                            ONE_P.zh(1).Text = VB6.Format(Y - TF_IX(0).KGY, "###0.00")
                            ONE_P.zh(2).Text = VB6.Format(X - ZEN_X, "###0.00")
                            ONE_P.zh(3).Text = VB6.Format(Y - ZEN_Y, "###0.00")
                        End If
                    End If
            End Select
        Else
            Select Case MENU_code
                Case 42, 44

                Case 43, 45, 110
                Case 40, 46
                Case 41, 47
                    ' When BB is positive, a line is drawn from the start of MLINE(BB) to the
                    ' pointer in BCOL(1), with width taken from wx(16).
                    If BB > 0 Then
                        work_dw.Disp.AfterDraw.AddLine("MM", MLINE(BB).x1, MLINE(BB).y1, X, Y, BCOL(1), wx(16))
                    End If
                Case 49
                Case 50
                Case 51
                    ' A positive product means the pointer lies outside the X span of PData(0),
                    ' because both endpoints are on the same side. Extension lines then run from
                    ' each endpoint to the pointer's X, joined by a line at that X.
                    If SUNPO_SW = SEL_ORG_SW Then
                        If (PData(0).X1 - X) * (PData(0).X2 - X) > 0 Then
                            Dim B = -2 * Math.Sign(PData(0).X1 - X)
                            work_dw.Disp.AfterDraw.AddLine("MM", PData(0).X1 + B, PData(0).Y1, X + B, PData(0).Y1, RGB(255, 255, 255), 1)
                            work_dw.Disp.AfterDraw.AddLine("MM", PData(0).X2 + B, PData(0).Y2, X + B, PData(0).Y2, RGB(255, 255, 255), 1)
                            work_dw.Disp.AfterDraw.AddLine("MM", X, PData(0).Y1, X, PData(0).Y2, RGB(255, 255, 255), 1)
                            DRAG_FF_SW = 1
                            DRAG_FF_ZSW = 1
                        End If
                        ' This is the same test on Y. When the pointer is above or below both
                        ' endpoints, the lines extend to the pointer's Y.
                        If (PData(0).Y1 - Y) * (PData(0).Y2 - Y) > 0 Then
                            Dim B = -2 * Math.Sign(PData(0).Y1 - Y)
                            work_dw.Disp.AfterDraw.AddLine("MM", PData(0).X1, PData(0).Y1 + B, PData(0).X1, Y + B, RGB(255, 255, 255), 1)
                            work_dw.Disp.AfterDraw.AddLine("MM", PData(0).X2, PData(0).Y2 + B, PData(0).X2, Y + B, RGB(255, 255, 255), 1)
                            work_dw.Disp.AfterDraw.AddLine("MM", PData(0).X1, Y, PData(0).X2, Y, RGB(255, 255, 255), 1)
                            DRAG_FF_SW = 1
                            DRAG_FF_ZSW = 1
                        End If
                        wx(1) = X : wy(1) = Y
                    End If
                    ' With SUNPO_SW at 2 and the first step done, a line runs from the element's
                    ' centre CX/CY to the pointer, and the end point is kept in wx(2).
                    If SUNPO_SW = 2 And SEL_ORG_SW = 1 Then
                        work_dw.Disp.AfterDraw.AddLine("MM", PData(0).CX, PData(0).CY, X, Y, RGB(255, 255, 255), 1)
                        wx(2) = X : wy(2) = Y
                    End If
                Case 52

                Case 53
                Case 55
                    ' The layer display receives the raw, unconverted coordinates.
                    frmPTN_PhLay.DispLayer(XX, YY, 0, False)
                    frmPTN_PhLay.InitPhLay()
                Case 62, 63, 86
                    ' While the second zoom corner is pending, the rubber box is drawn from the
                    ' stored first corner.
                    If ZOOM_IN_SW = 2 Then
                        _cx1 = wx(0) : _cy1 = wy(0)
                        DISP_HAKO_7(1, _cx1, _cy1, X, Y)
                    End If
                Case 100
                    ' The measuring rubber band runs from wx(0) in col, and its end is saved in
                    ' wx(1) for the BLINK line in CMouseDown. It is skipped entirely while
                    ' REDRAW_DRAG_OFF_SW is 1.
                    If SEL_ORG_SW = 1 Then
                        If REDRAW_DRAG_OFF_SW = 1 Then Exit Sub
                        DRAG_FF_SW = 1
                        work_dw.P1Graphics.DrawMode = Vb6DrawMode.XorPen
                        work_dw.Disp.AfterDraw.AddLine("MM", wx(0), wy(0), X, Y, col, 1)
                        wx(1) = X : wy(1) = Y
                    End If
                Case 104
                Case 105
                Case 116
                    If SEL_ORG_SW = 1 Then
                        Dim r As Rectangle
                        work_dw.WMove = True

                        ' The screen cursor position is used so that it matches x0/y0 from the
                        ' first click. The rectangle is given positive width and height whichever
                        ' way the pointer is dragged, then shifted by work_dw.Top - 20 and
                        ' converted to client coordinates before the hako frame is placed.
                        X = Cursor.Position.X : Y = Cursor.Position.Y
                        If x0 < X Then
                            r.X = x0 : r.Width = X - x0
                        Else
                            r.X = X : r.Width = x0 - X
                        End If
                        If y0 < Y Then
                            r.Y = y0 : r.Height = Y - y0
                        Else
                            r.Y = Y : r.Height = y0 - Y
                        End If
                        r.Y = r.Y - (work_dw.Top - 20)
                        r.Location = work_dw.PointToClient(r.Location)

                        work_dw.hako.SetBounds(r.X, r.Y, r.Width, r.Height)
                        work_dw.WMove = False
                        If work_dw.hako.Visible = False Then work_dw.hako.Visible = True
                    End If
            End Select
        End If

    End Sub
    Public Sub CMouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short, ByRef uptyp As Short)
        ' Only menu 53 uses mouse-up. It is passed to PTN_MouseUp, and every other code does
        ' nothing.
        Select Case FileLyoutModule.MENU_code
            Case 53
                mdlPTN_Input.PTN_MouseUp(Button, Shift, X, Y, FM0)
            Case Else

        End Select
    End Sub
    Public Sub CMouseDrag(ByRef Button As Short, ByRef Shift As Short, ByRef XXX As Single, ByRef YYY As Single, ByRef FM0 As Short)


    End Sub
End Module
