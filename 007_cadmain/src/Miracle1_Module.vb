' Saves and restores the shared drawing settings, works out which redraw path applies to the
' current MENU_Code, and queues temporary figures onto work_dw.Disp.AfterDraw under the tags "MM",
' "MC" and "PICK". RedrawEditFigures is the redraw entry point. It wraps the work in two KaitenCtl
' calls and uses RedrawType to choose between SELECT_DATA_DISP and MLINE_DATA_DISP.
' SELECT_DATA_DISP changes the shared D_code and GMN_MODE for the time it draws and puts them back
' before it returns. GetDspData turns the current view, zoom and hatch globals into one DspData
' record, and DispData queues pick records.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.CommonConstantModule
Imports Common.Defined
Imports Common.Structures_MODULE
Imports Common.Vb6Enum_MODULE
Imports Common.CommonModule
Imports Common.Information
Imports DataSetLibrary.FilePackage
Partial Module Miracle1_Module

    Private NePPX()() As PointF
    Private NePNO() As Integer
    Private NeZPX()() As PointF
    Private NeZNO() As Integer
    Private DNLCnt As Integer

    ''' <summary>
    ''' Win32 GDI SetPixelV sets one pixel of the device context to the given COLORREF, or the
    ''' nearest colour the device has, and returns no colour.
    ''' </summary>
    Private Declare Sub SetPixelV Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer)

    '************************************
    '描画設定を退避／復元する
    '************************************
    Sub WIN_MODE_BACK(ByRef mode As Short)
        ' Static locals keep the saved values between calls. A call with mode 0 must therefore
        ' come before a restore, and there is only one save slot, so a second save overwrites the
        ' first.
        Static DRAW_HABA_BAK As Integer
        Static DRAW_HABA1_BAK As Integer
        Static DRAW_MODE_BAK As Vb6DrawMode
        Static DRAW_WIDTH_BAK As Integer
        Static DRAW_STYLE_BAK As Vb6DrawStyle
        Static PTN_DRAW_FILL_STYLE_BAK As Vb6FillStyle

        ' Mode 0 saves the settings; any other value restores them.
        If mode = 0 Then
            DRAW_HABA_BAK = DRAW_HABA
            DRAW_HABA1_BAK = DRAW_HABA1
            DRAW_MODE_BAK = work_dw.P1DrawMode
            DRAW_WIDTH_BAK = work_dw.P1DrawWidth
            DRAW_STYLE_BAK = work_dw.P1DrawStyle
            PTN_DRAW_FILL_STYLE_BAK = work_dw.P1FillStyle

        Else
            DRAW_HABA = DRAW_HABA_BAK
            DRAW_HABA1 = DRAW_HABA1_BAK
            work_dw.P1DrawMode = DRAW_MODE_BAK
            work_dw.P1DrawWidth = DRAW_WIDTH_BAK
            work_dw.P1DrawStyle = DRAW_STYLE_BAK
            work_dw.P1FillStyle = PTN_DRAW_FILL_STYLE_BAK
        End If

    End Sub

    '**************************************************
    '*	内容	:	再描画するデータのタイプを返す
    '*	戻り値	:	0:ローカルデータを再描画、1:ジョブファイルデータを再描画
    '**************************************************
    Function RedrawType() As Short

        ' Returns 1 for the listed edit menus. It returns 2 for menus 49 and 206, and for menu 30
        ' when M_JIKU_SW is 1. Every other case falls through to 0.
        Select Case MENU_Code
            Case 41, 47, 27, 139, 175, 187, 300
                '--編集メニューの場合--

                GoTo RET_L1

                '-------------------------------------------------------------------

            Case 23, 133
                ' Menus 23 and 133 count as type 1 only in selection mode 2 with SELECT_MODE below
                ' 3; otherwise they fall through to 0.
                If SEL_MODE_SW = 2 And SELECT_MODE < 3 Then GoTo RET_L1
            Case 203
                If SEL_MODE_SW = 2 Then GoTo RET_L1
            Case 30
                ' The selection test comes before the M_JIKU_SW test, so menu 30 in selection mode
                ' 2 with SELECT_MODE below 3 returns 1 even when M_JIKU_SW is 1.
                If (SEL_MODE_SW = 2 And SELECT_MODE < 3) Then
                    RedrawType = 1
                    Exit Function
                End If
                If M_JIKU_SW = 1 Then
                    RedrawType = 2
                    Exit Function
                End If
            Case 49, 206
                RedrawType = 2
                Exit Function
                '-------------------------------------------------------------------
        End Select


        ' With Option Strict Off, False converts to the Short value 0, the local-data type.
        RedrawType = False
        Exit Function

RET_L1:
        RedrawType = 1
    End Function

    '**************************************************
    '*	内容	:	ブロックデータを再描画
    '**************************************************
    Private Sub CDISP_BLOCK_FM(ByRef fm As DisplayForm, ByRef c As Short, ByRef RT As Single, ByRef X As Double, ByRef Y As Double)
        Dim layer As Short
        Dim dglp As Single
        Dim mn As Short
        Dim wndSub As PanelGraphics = Nothing

        On Error GoTo ErrorHandler

        ' RT is a record count and callers pass RP_TBL_CNT + 1, so an empty table (count -1) gives
        ' 0 and nothing is drawn.
        If RT < 1 Then Exit Sub
        mn = 1

        ' When the zoom window is active, mn becomes 3 instead of 1 for the block creator.
        If ZOOMSW = -1 Then
            wndSub = DirectCast(work_dw.ZOOM, HasPanelGraphics).P1Graphics
            mn = 3
        End If


        ' Colour code 1 also carries SYS_PARA(7) in the high byte. For example, SYS_PARA(7) = 3
        ' gives 1 + 3 * 256 = 769.
        dglp = c
        If c = 1 Then
            dglp = dglp + SYS_PARA(7) * 256
        End If

        WW(0) = PUBcreater.CreateForDisplayBlock(mn, CShort(RT - 1), dglp, GMN_MODE)

        ' Layer numbers 1 and 2 are swapped for colour codes 1 and 2; other codes are used as the
        ' layer unchanged.
        If c = 1 Then
            layer = 2
        ElseIf c = 2 Then
            layer = 1
        Else
            layer = c
        End If
        ' The block is queued under tag "MM" at offset X, Y rather than drawn at once.
        work_dw.Disp.AfterDraw.AddBlock("MM", RT, layer, 0, -1, RP_TBL, X, Y, GMN_MODE, 1)

        Exit Sub

ErrorHandler:
        ' An error skips the failing statement and carries on with the next one.
        Resume Next

    End Sub

    '**************************************************
    '*	関数名	:	SELECT_DATA_DISP
    '*	内容	: 指定座標オフセット分を追加してデータディスプレィ
    '*	引数	:	in	FM0		 DisplayForm	どのタイプに対して行うか（すべて、ズームウィンドウ）
    '*				in	ccol	 Long	色コード
    '*				in	wmode	 short	ドローモード
    '*				in	xx		 Double	Ｘ座標
    '*				in	yy		 Double	Ｙ座標
    '* 備考	：元々の関数名は「RP_D_DISP」であるが、まぎらわしい上に、名前の意味自体
    '*	　	：もよくわからないので、「SELECT_DATA_DISP」に名称変更 2014/03/26
    '**************************************************
    Sub SELECT_DATA_DISP(ByRef FM0 As DisplayForm, ByRef Ccol As Integer, ByRef wmode As Short, ByRef XX As Double, ByRef YY As Double)
        Dim tmp As Short
        Dim GmnModeSv As Short
        Dim DP1 As Short
        Dim tx() As Double = {}, ty() As Double = {}

        On Error GoTo ErrorHandler

        ' A count of -1 means the record table is empty.
        If RP_TBL_CNT = -1 Then
            Exit Sub
        End If

        '１００ｍ対応
        '１００ｍ以内に表示する／しないを変える。表示する場合には数値化表示し、しない場合には塗り絵表示
        'PITCH CHANGEしないものはPITCH表示しない
        tmp = D_code
        ' D_code is switched to the first PData record's code and the line width is recomputed.
        ' For menus 27, 36, 175 and 187, and for any menu when UCHI_FIND_SW is not 0, that width
        ' stays for the drawing below. Every later exit path puts tmp back.
        D_code = PData(0).DCode
        Call DCODE_HABA_SET()
        If MENU_Code = 27 Or MENU_Code = 36 Or MENU_Code = 175 Or MENU_Code = 187 Then
        ElseIf UCHI_FIND_SW = 0 Then
            D_code = tmp
            Call DCODE_HABA_SET()
        End If

            ' FM0 is passed ByRef, so the caller's variable is overwritten with Both or Work_dw.
            If ZOOMSW = -1 Then
                FM0 = DisplayForm.Both
            Else
                FM0 = DisplayForm.Work_dw
            End If
            ' DP1 records the path taken. It is 1 for find modes 77/88 in menu 27, 2 for find
            ' modes 77/88 in other menus, and 3 for menu 27 otherwise. Any other menu draws a
            ' block and returns early.
            If (UCHI_FIND_SW = 77 Or UCHI_FIND_SW = 88) And MENU_Code = 27 Then
                DP1 = 1
            ElseIf UCHI_FIND_SW = 77 Or UCHI_FIND_SW = 88 Then
                DP1 = 2
            Else
                Dim DrawCol As Short


                '--ブロック表示--
                GmnModeSv = GMN_MODE
                GMN_MODE = wmode
                ' Maps the RGB colour to a block colour code: black (0) gives 2, white (&HFFFFFF)
                ' gives 1, and anything else gives 0.
                If Ccol = 0 Then
                    DrawCol = 2
                ElseIf Ccol = 16777215 Then
                    DrawCol = 1
                Else
                    DrawCol = 0
                End If

                If MENU_Code = 27 Then
                    DP1 = 3
                Else
                    If FM0 = Miracle1_Module.DisplayForm.Zoom Then
                        Call CDISP_BLOCK(DrawCol, RP_TBL_CNT + 1, XX, YY, 0)

                    Else
                        Call CDISP_BLOCK_FM(FM0, DrawCol, RP_TBL_CNT + 1, XX, YY)

                    End If
                    GMN_MODE = GmnModeSv
                    '１００ｍ対応
                    D_code = tmp
                    Call DCODE_HABA_SET()
                    Exit Sub
                End If
            End If

            '--データディスプレィ--
            work_dw.P1DrawMode = wmode
            work_dw.P1ForeColor = PaletteRGB(Ccol)
            work_dw.P1DrawWidth = DRAW_HABA
            ' Menu 27 queues "MM" lines. In selection mode 0 these are the finished segments 1 to
            ' bid(0). Otherwise each line runs from an MLINE start point to the wx(2), wy(2) point
            ' offset by px, py.
            If MENU_Code = 27 Then
                If SEL_MODE_SW = 0 Then
                    For bxy_cnt As Short = 1 To CSng(bid(0))
                        ' Linez_SW 0 queues plain lines at the current draw width; any other value
                        ' queues line-type lines with width wx(16).
                        If Linez_SW = 0 Then
                            work_dw.Disp.AfterDraw.AddLine("MM", MLINE(bxy_cnt).x1, MLINE(bxy_cnt).y1, MLINE(bxy_cnt).x2, MLINE(bxy_cnt).y2, Ccol, work_dw.P1DrawWidth)

                        Else
                            'S74_94  2009.04.28
                            work_dw.Disp.AfterDraw.AddLines("MM", MLINE(bxy_cnt).x1, MLINE(bxy_cnt).y1, MLINE(bxy_cnt).x2, MLINE(bxy_cnt).y2 _
                                        , Ccol, wx(16))
                        End If
                    Next
                Else
                    For bxy_cnt As Short = 0 To CSng(BXY_POS - 1)
                        If Linez_SW = 0 Then
                            work_dw.Disp.AfterDraw.AddLine("MM", MLINE(bxy_cnt).x1, MLINE(bxy_cnt).y1, wx(2) + px(bxy_cnt), wy(2) + py(bxy_cnt) _
                                    , Ccol, work_dw.P1DrawWidth)

                        Else
                            'S74_94  2009.04.28
                            work_dw.Disp.AfterDraw.AddLines("MM", MLINE(bxy_cnt).x1, MLINE(bxy_cnt).y1, wx(2) + px(bxy_cnt), wy(2) + py(bxy_cnt) _
                                    , Ccol, wx(16))
                        End If
                    Next
                End If
            End If
            ' For menus 175 and 187, the x1, y1 values of entries 1 to BB are kept in tx and ty.
            ' MLINE is then grown to bid(0) if needed and refilled from the mx, my, NX, NY and MR
            ' arrays so that L_ENKO_DISP draws them.
            If MENU_Code = 175 Or MENU_Code = 187 Then
                If BB > 0 Then
                    ReDim tx(BB)
                    ReDim ty(BB)
                    For bxy_cnt As Short = 1 To BB
                        tx(bxy_cnt) = MLINE(bxy_cnt).x1
                        ty(bxy_cnt) = MLINE(bxy_cnt).y1
                    Next
                End If
                If BB < bid(0) Then
                    ReDim MLINE(bid(0))
                End If
                For bxy_cnt As Short = 1 To bid(0)
                    MLINE(bxy_cnt).SetData(mx(bxy_cnt), my_Renamed(bxy_cnt), NX(bxy_cnt), NY(bxy_cnt), MR(bxy_cnt))

                Next
            End If

        ' Draws records 1 to bid(0) at offset XX, YY in mode 3.
        Call L_ENKO_DISP(FM0, 1, CShort(bid(0)), XX, YY, 3)

        If MENU_Code = 175 Or MENU_Code = 187 Then
            ' ReDim without Preserve resets every MLINE entry. Only x1 and y1 of entries 1 to BB
            ' come back from tx and ty; all other fields stay at their defaults.
            ReDim MLINE(MAXbb)
            If BB > 0 Then
                For bxy_cnt As Short = 1 To BB
                    MLINE(bxy_cnt).x1 = tx(bxy_cnt)
                    MLINE(bxy_cnt).y1 = ty(bxy_cnt)
                Next
                ReDim tx(0)
                ReDim ty(0)
            End If
        End If


        ' GmnModeSv is set only in the branch that gives DP1 values other than 1 and 2. The test
        ' stops a never-set save value (0) from being written into GMN_MODE.
        If DP1 <> 1 And DP1 <> 2 Then
            GMN_MODE = GmnModeSv
        End If
        '１００ｍ対応
        D_code = tmp
        Call DCODE_HABA_SET()
        Exit Sub

ErrorHandler:
        Resume Next
    End Sub


    '**************************************************
    '*	関数名	:	MLINE_DATA_DISP
    '*	内容	:	線のデータを画面に再表示
    '**************************************************
    Sub MLINE_DATA_DISP()
        Dim ModeSv As Short
        Dim ColSave As Integer
        Dim wLoopCnt As Short
        Dim wDispRange As Single
        Dim wkx As Double
        Dim wky As Double
        Dim SenbunSW As Boolean = False

        ' Old "MC" items are removed first, even when the routine then returns early, so repeated
        ' calls replace the rubber-band figures instead of piling them up.
        work_dw.Disp.AfterDraw.DelItem("MC")

        ' Returns when there are no points, no drag in progress and no finished segments.
        If (BB = 0 And Draw_XY.flg = False And bid(0) = 0) Then
            Exit Sub
        End If

        If RedrawType() <> 1 Then Exit Sub

        ' The draw mode is saved here and restored at LINE_LOOP.
        ModeSv = CShort(work_dw.P1DrawMode)
        work_dw.P1DrawMode = Vb6DrawMode.vbCopyPen
        work_dw.P1DrawWidth = DRAW_HABA


        ' For line creation after the end points are fixed, segments are white, one pixel wide and
        ' joined point to point over BB points. Menu 203 with BB = 0 uses S_BB instead.
        If MENU_Code = 23 Or MENU_Code = 133 Or MENU_Code = 30 Or MENU_Code = 203 Then
            '-----------------------------------------------------------------------------------
            '３ＤＣＡＤ線作成　始点終点確定後
            '-----------------------------------------------------------------------------------
            SenbunSW = True

            work_dw.P1DrawWidth = 1
            ColSave = 16777215
            wDispRange = BB


            If MENU_Code = 203 And BB = 0 Then
                wDispRange = S_BB
            End If

        Else
            ' And binds tighter than Or, so this empty branch matches menus 41, 175, 187 and 300,
            ' and menu 47 only when UCHI_SW is 0. These cases keep their colour and range from the
            ' menu-27 test below.
            If MENU_Code = 41 Or MENU_Code = 175 Or MENU_Code = 187 Or MENU_Code = 300 _
                    Or MENU_Code = 47 And UCHI_SW = 0 Then

            ElseIf MENU_Code = 139 Or MENU_Code = 47 Then
                ColSave = &HFFFFFF
                If MENU_Code = 139 Then
                    wDispRange = BB
                End If
                ' Queues one white line from mx, my to NX, NY for each entry whose MR is not -1
                ' and whose bdc is not negative. Menu 139 then skips the point-to-point loop.
                For wLoopCnt = 1 To mx(0)
                    If MR(wLoopCnt) <> -1 And bdc(wLoopCnt) > -1 Then
                        work_dw.Disp.AfterDraw.AddLines("MC", mx(wLoopCnt), my_Renamed(wLoopCnt), NX(wLoopCnt), NY(wLoopCnt) _
                                    , ColSave, wx(16))
                    End If
                Next
                If MENU_Code = 139 Then GoTo LINE_LOOP

            ElseIf UCHI_FIND_SW = 77 Then
                ColSave = &HFFFFFF
            Else
                ColSave = BCOL(1)
            End If


            ' While a line is being built, the next segment starts where the previous one ended.
            ' L_ENKO_DISP gets offset 0, 0 because wkx and wky are never assigned.
            If MENU_Code = 27 Then
                '-----------------------------------------------------------------------------------
                '３ＤＣＡＤ線作成　作成中
                '-----------------------------------------------------------------------------------
                wDispRange = bid(0) + 1
                MLINE(wDispRange).x1 = MLINE(wDispRange - 1).x2
                MLINE(wDispRange).y1 = MLINE(wDispRange - 1).y2
                ColSave = &HFFFFFF
                work_dw.P1ForeColor = PaletteRGB(ColSave)
                Call L_ENKO_DISP(DisplayForm.Work_dw, 1, bid(0) _
                                    , CSng(wkx), CSng(wky), 2)

            Else
                ' For any menu other than 27, this replaces the colour chosen above with BCOL(1).
                wDispRange = BB
                ColSave = BCOL(1)
            End If
        End If

        ' Joins consecutive MLINE start points. For example, wDispRange = 4 gives segments 1-2,
        ' 2-3 and 3-4; a range of 1 or less draws nothing.
        For wLoopCnt = 1 To wDispRange - 1
            ' Menus 187 and 41 pass the two end points through Hdt to HASEN_LONG, which draws them
            ' with the current line type and D_code.
            If MENU_Code = 187 Or MENU_Code = 41 Then
                Hdt(0) = MLINE(wLoopCnt).x1
                Hdt(1) = MLINE(wLoopCnt).y1
                Hdt(2) = MLINE(wLoopCnt + 1).x1
                Hdt(3) = MLINE(wLoopCnt + 1).y1
                Call HASEN_LONG(1, Linez_SW, D_code, Hdt, LElng1, LElng2, LEKlng, 2, ColSave)
            ElseIf SenbunSW Then
                work_dw.Disp.AfterDraw.AddLine("MC", MLINE(wLoopCnt).x1, MLINE(wLoopCnt).y1, MLINE(wLoopCnt + 1).x1, MLINE(wLoopCnt + 1).y1 _
                            , ColSave, 0)
            Else
                'S74_94  2009.04.28
                work_dw.Disp.AfterDraw.AddLines("MC", MLINE(wLoopCnt).x1, MLINE(wLoopCnt).y1, MLINE(wLoopCnt + 1).x1, MLINE(wLoopCnt + 1).y1 _
                            , ColSave, wx(16))
            End If

        Next


LINE_LOOP:
        ' Ends the drag state on every path, including the jump from menu 139.
        DRAG_FF_SW = OFF
        work_dw.P1DrawMode = CType(ModeSv, Vb6DrawMode)

        Exit Sub

    End Sub

    '**	関数名		：	GetDspData
    '*	内容	: 一時図形作成のための初期値セット
    '**
    '*	戻り値		：	表示用データ
    '****************************************
    Function GetDspData(ct As Integer, md As Short, ByRef PS As Short, ByRef dw As Short) As DspData
        ' Copies the current main-view extents, centre, dot size and active layer into the record.
        With GetDspData
            .xmin = MX1
            .ymin = MY1
            .xmax = MX2
            .ymax = MY2
            .XC = POL_XC
            .YC = POL_YC
            .dot1 = DOT1_SIZE
            .act_layer = ACT_SOU_NO

            ' disp_sw 3 adds the zoom-window extents, centre and dot size; disp_sw 1 is the main
            ' view only.
            If cad_main有償版.ZOOMSW = -1 Then
                .disp_sw = 3
                .zxmin = zx1
                .zymin = zy1
                .zxmax = zx2
                .zymax = zy2
                .zxc = ZOOM_Module.POL_ZXC
                .zyc = ZOOM_Module.POL_ZYC
                .zdot1 = ZOOM_Module.DOT1_SIZE_ZM
            Else
                .disp_sw = 1
            End If

            ' Width is the base width plus PS * 16, where dw = -1 means use haba_sw. For example,
            ' haba_sw = 2 and PS = 1 give 18. ConstructPT also sets bit &H4.
            If dw = -1 Then
                .disp_width = haba_sw + PS * 16
            Else
                .disp_width = dw + PS * 16
            End If
            If ConstructPT = True Then
                .disp_width = .disp_width Or &H4
            End If


            ' A hatch setting of -1 is stored as -2, and HatSW False forces -1 over either value.
            .disp_hatch = SYS_PARA(2)
            If .disp_hatch = -1 Then .disp_hatch = -2

            If HatSW = False Then
                .disp_hatch = -1
            End If

            ' md selects colour code and raster mode. md values not listed leave both at 0.
            Select Case md
                Case 0
                    .draw_color = 0
                    .draw_mode = GMN_MODE
                Case 1
                    .draw_color = 2
                    .draw_mode = Vb6DrawMode.vbCopyPen
                Case 2
                    .draw_color = 1
                    .draw_mode = Vb6DrawMode.vbCopyPen
                Case 3
                    .draw_color = 0
                    .draw_mode = Vb6DrawMode.vbCopyPen
                Case 4
                    .draw_color = 0
                    .draw_mode = Vb6DrawMode.vbXorPen
                Case 5
                    .draw_color = 1
                    .draw_mode = Vb6DrawMode.vbXorPen
                Case 10
                    .draw_color = 10
                    .draw_mode = GMN_MODE
            End Select

            ' &HFS is the Short 15, so this tests the low four bits. Codes whose low bits equal 1,
            ' such as md 2 and 5, gain SYS_PARA(7) in the high byte, as in CDISP_BLOCK_FM.
            If (.draw_color And &HFS) = 1 Then
                .draw_color = .draw_color + SYS_PARA(7) * 256
            End If
            .CNT = ct

            .disp_ref = REF_SIZE
            .REF_SW = REF_TYPE
            .dev_type = 0
        End With
    End Function
    '**
    '*	関数名		：	DispData
    '*	内容		：	レイアウトテーブル末尾のデータに含まれる複数座標データを描画する
    '**
    '*	戻り値		：	-
    '****************************************
    Sub DispData(ct As Integer, ByRef rec() As RecTbl, md As Short, ByRef ox As Integer, ByRef oy As Integer, fg As Boolean _
                , Optional ByRef id As Boolean = True _
                , Optional ByRef del As Boolean = True _
                , Optional ByRef PS As Short = 0 _
                , Optional ByRef dw As Short = -1 _
                , Optional ByVal ix As Integer = -1 _
                )


        Dim a() As RecTbl
        Dim i As Integer
        ' A count of 0 returns at once and queues nothing.
        If ct = 0 Then Exit Sub
        fg = OFF
        If cad_main有償版.ZOOMSW = -1 Then
            ' wndSub is assigned here without a local declaration. It is set to the zoom window's
            ' graphics when zoom is active and cleared otherwise.
            wndSub = DirectCast(work_dw.ZOOM, HasPanelGraphics).P1Graphics
        Else
            wndSub = Nothing
        End If

        ' With ix set, only that record is queued. Otherwise every record is copied into an array
        ' with rec.Length + 1 slots, the last left at its default.
        If ix > -1 Then
            ReDim a(0)
            a(0) = rec(ix)
        Else
            ReDim a(rec.Length)
            For i = 0 To rec.Length - 1
                a(i) = rec(i)
            Next i
        End If

        ' Nothing is queued unless id is True. del only changes the ninth AddBlock argument, 0 or
        ' 7.
        If id Then
            If del Then
                work_dw.Disp.AfterDraw.AddBlock("PICK", ct, md, PS, dw, a, ox, oy, 0, 0)
            Else
                work_dw.Disp.AfterDraw.AddBlock("PICK", ct, md, PS, dw, a, ox, oy, 7, 0)
            End If
        End If

    End Sub

    '**
    '*	関数名		：	RedrawEditFigures
    '*	内容		：	編集中の図形データを再描画する
    '**
    '*	戻り値		：	-
    '****************************************
    Sub RedrawEditFigures(ByVal frame As DisplayForm)
        Dim bln1 As Boolean
        Dim bln2 As Boolean
        Dim ccol As Integer
        Dim wmode As Short
        Dim XX As Double
        Dim YY As Double
        Dim col As Short


        ' KaitenCtl is called with (OFF, ON) before the redraw and with (ON, 0) after it, so the
        ' redraw is bracketed by the two calls.
        bln1 = OFF
        bln2 = [ON]
        Call KaitenCtl(bln1, bln2) 'ON

        ' Type 0 redraws the local data in white copy-pen at offset 0, 0, and type 1 redraws MLINE
        ' data. Type 2 draws nothing here.
        Select Case RedrawType()
            Case 0
                '-----------------------------------------------------------------------------------
                '求められた再描画データタイプがローカルデータならば
                '-----------------------------------------------------------------------------------
                ccol = &HFFFFFF
                wmode = Vb6DrawMode.vbCopyPen
                XX = 0
                YY = 0

                Call SELECT_DATA_DISP(frame, ccol, wmode, XX, YY)

                ' Menu 55 also redraws its branches in colour 1.
                If MENU_Code = 55 Then
                    col = 1
                    Call DispBranch(col)
                End If

            Case 1
                '-----------------------------------------------------------------------------------
                '求められた再描画データタイプがジョブファイルデータならば
                '-----------------------------------------------------------------------------------
                Call MLINE_DATA_DISP()

        End Select
        bln2 = [ON]
        bln1 = 0
        Call KaitenCtl(bln2, bln1)

    End Sub
    Private Sub Disp_AllKijyun()
        Dim tcch As TFIndex
        Dim X0 As Double
        Dim Y0 As Double
        Dim col As Integer
        Dim sw As Short

        ' With BRD_PRT 0, reference marks come from TF_IX entries 278 (light grey) and 279 (blue).
        ' For 279, KGX and KGY are read into swapped variables and passed back swapped, so
        ' DISP_Kijyun still receives KGX, KGY.
        If BRD_PRT = 0 Then
            tcch = TF_IX(278)
            X0 = tcch.KGX
            tcch = TF_IX(278)
            Y0 = tcch.KGY
            col = DefCol.LGRY
            sw = DefBool.OFF
            Call DISP_Kijyun(X0, Y0, col, sw)

            tcch = TF_IX(279)
            Y0 = tcch.KGX
            tcch = TF_IX(279)
            X0 = tcch.KGY
            col = DefCol.BLUE
            sw = DefBool.OFF
            Call DISP_Kijyun(Y0, X0, col, sw)

            ' Menu 805 adds a white mark at PorgXY with the switch on.
            If MENU_Code = 805 Then
                Call DISP_Kijyun(PorgXY(0), PorgXY(1), DefCol.WHITE, DefBool.ON)
            End If

        Else
            ' Otherwise the TCN numbers are shown, and the marks are taken from MountP and HAICHI
            ' for the current Surface.
            sw = DefBool.OFF
            Call DISP_TCN_NO(sw)

            col = DefCol.LGRY
            sw = DefBool.OFF
            Call DISP_Kijyun(MountP(0, Surface), MountP(1, Surface), col, sw)

            col = DefCol.BLUE
            sw = DefBool.OFF
            Call DISP_Kijyun(HAICHI(0, Surface), HAICHI(1, Surface), col, sw)
        End If

        ' Menu 159 adds a blue mark at HorgXY only while the EDIT_Z check box is ticked.
        If MENU_Code = 159 Then
            If EDIT_Z.Check1.Checked = True Then
                Call DISP_Kijyun(HorgXY(0), HorgXY(1), DefCol.BLUE, DefBool.ON)
            End If
        End If

    End Sub

End Module
