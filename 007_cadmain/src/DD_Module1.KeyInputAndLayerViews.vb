' Handles keyboard input for the drawing window, converts pointer coordinates to sheet coordinates
' with grid snapping, and manages per-board layer view sets (VSW files) and the art layer table
' text file. key_in_proc passes a key through three Select blocks in turn, so one key can run an
' action in each block unless a branch exits first. Every key that gets through then reaches a
' shared status refresh and the lock checks. The routines share module state: MENU_code picks
' behaviour per mode, TF_IX holds per-layer data with entry 0 carrying the alignment offset, Vlay
' holds the view sets, and ArtTbl with ArtTno is the art layer table.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common.CommonModule
Imports Common.DeclareModule
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.MethodModule.BoardFilePseudoMethods
Imports DataSetLibrary.FilePackage
Imports System.Drawing.Imaging
Imports System.IO
Imports DataSetLibrary.FilePackage.SubFileLyoutModule
Imports Common
Imports work_dw = cad_main有償版.work_dw

Partial Module DD_Module1
    '----------------------------------------------------------------------------------------------------
    '内部変数
    Private bs As Short
    '-----------------------------------------------------------------------
    'キーボード 制御　プロシージャー
    '
    '   INPUT      KeyCode As Integer
    '              Shift as integer
    '
    '   OUTPUT     NON
    '
    '-----------------------------------------------------------------------
    Public Sub key_in_proc(ByRef KeyCode As Short, ByRef Shift As Short)

        ' Unmodified F5 toggles smooth scrolling, starting from MLINE(0)'s first point when
        ' Scroll_Mode is -1 and finishing otherwise, then returns so no later block sees F5.
        If Shift = 0 And KeyCode = System.Windows.Forms.Keys.F5 Then
            If Scroll_Mode = -1 Then
                With SmoothScroller
                    .Begin(My.Forms.work_dw, MLINE(0).x1, MLINE(0).y1, False)
                End With
            Else
                With SmoothScroller
                    .Finish(My.Forms.work_dw, MLINE(0).x1, MLINE(0).y1)
                End With
            End If
            Exit Sub
        End If

        ' 116 is the same key code as F5, so Shift+F5 returns to the whole-board view instead of
        ' toggling scrolling.
        If Shift = 1 And KeyCode = 116 Then
            Call HomePos()
            Exit Sub
        End If
        ' The Control key pressed alone returns here, so it does not trigger the status refresh
        ' and cursor handling at the end.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.ControlKey
                Exit Sub
        End Select

        ' The modifiers come from the live Control.ModifierKeys state, not from the Shift
        ' argument, and each Case below must match both the modifiers and the key.
        Dim key As KeyData = New KeyData(System.Windows.Forms.Control.ModifierKeys, CType(KeyCode, System.Windows.Forms.Keys))
        Select Case key
            '-----------------------------------------------------------------    cad_main有償版へ移動
            '
            Case New KeyData(Keys.Control, Keys.T)

                ' Ctrl+T rotates the board through BRD_Spin to 90 degrees past DrawRotate2, while
                ' plain T only adds 90 to DrawRotate; plain T also reaches the third block, where
                ' in menu 30 it can run Ckaiten_Click as well.
                Call BRD_Spin(DrawRotate2 + 90)
            Case New KeyData(Keys.None, Keys.T)
                '                    ｷｰTに変更 2013.11.15

                DrawRotate = DrawRotate + 90
            Case New KeyData(Keys.None, Keys.H)

                ' Plain H flips hole display and redraws the holes, then also matches the third
                ' block's H case, which redraws the whole window.
                Hole_View = Not Hole_View

                DispHole()

                '------------------------------------------------------------------------クリップボードへ送る合成
            Case New KeyData(Keys.Alt, Keys.P)
                Dim sf As New Common.DialogUtility.SaveFileDialogEX()
                Dim fn As String = sf.FileName

                Dim mapGra As New System.Drawing.Bitmap(My.Forms.work_dw.Width, My.Forms.work_dw.Height)

                Dim param1 As EncoderParameters = New EncoderParameters(1)
                param1.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)

                Dim enc As ImageCodecInfo = GetEncoderInfo("image/jpeg")
                Dim eii As String = enc.FilenameExtension.Split(";"c)(0)
                Dim ex As String = Path.GetExtension(eii).ToLower()

                Dim nsfileName As String = Path.ChangeExtension(fn, ex)

                ' The P1 drawing area is rendered into a bitmap the size of the work window, and
                ' the image goes to the clipboard; the bitmap is disposed after SetImage returns.
                My.Forms.work_dw.P1.DrawToBitmap(mapGra, New System.Drawing.Rectangle(0, 0, My.Forms.work_dw.Width, My.Forms.work_dw.Height))
                System.Windows.Forms.Clipboard.SetImage(mapGra)

                mapGra.Dispose()
                param1.Dispose()

                '------------------------------------------------------------------------

                '---------------------------------------------------------------------------------------------ver6.0.6.12 2013.7.2
                '変更機能 画面スクロールなどがモニタマウスに影響されてキーボードでは不可をモニタ同様キーが使えるように
        End Select
        ' This block matches against the configurable bindings in KeyConfig, so a key already
        ' handled above can run a second action here.
        Select Case New KeyData(System.Windows.Forms.Control.ModifierKeys, CType(KeyCode, System.Windows.Forms.Keys))
            Case KeyConfig.MONITER_HOME

                ' The same pair of steps as HomePos: BAI is set to 0.5 before the zoom call.
                BAI = 0.5
                Call ZOOM_out_prc()
            Case KeyConfig.MONITER_UP
                ' Arrow scrolling runs only while Scl_Flg is set; SCRL_MDown gets direction code 3
                ' for up, 2 for down, 0 for left and 1 for right, with the Shift state passed on.
                If Scl_Flg Then Call SCRL_MDown(3, Shift)
            Case KeyConfig.MONITER_DOWN
                If Scl_Flg Then Call SCRL_MDown(2, Shift)
            Case KeyConfig.MONITER_LEFT
                If Scl_Flg Then Call SCRL_MDown(0, Shift)
            Case KeyConfig.MONITER_RIGHT
                If Scl_Flg Then Call SCRL_MDown(1, Shift)

            Case KeyConfig.MONITER_LINEWIDTH
                Call Change_LineWidth()

            Case KeyConfig.MONITER_ZOOMIN
                Call ZOOM_out_prc()

            Case KeyConfig.MONITER_ZOOMOUT
                Call ZOOM_in_prc()

            Case KeyConfig.ENTRY_CLEAR
                'データ入力画面のクリアー
                If FileLyoutModule.MENU_code = 53 Then
                    EntryClear()
                    Exit Sub
                Else
                    Call ENTRY_CLR_PROC()
                    Exit Sub
                End If

            Case KeyConfig.UNDO
                ' UNDO_PROC steps back with -1 and forward with 1.
                Call UNDO_PROC(-1)

            Case KeyConfig.REDO

                Call UNDO_PROC(1)

        End Select


        Select Case KeyCode

            'マウスの押され方処理シム２００３／８／７現在スペースキーのみ
            Case System.Windows.Forms.Keys.Space  '"　"
                ' And binds tighter than Or, so Space acts as a mouse press only in menus 40 to
                ' 47, 25 to 30 and 32; for example, MENU_code 31 falls through to the status
                ' refresh below.
                If MENU_code >= 40 And MENU_code < 48 Or
                            MENU_code > 24 And MENU_code < 31 Or
                            MENU_code = 32 Then
                    spc_key_sw = 1
                    Call KEY_MOUSE_PRE()

                    Exit Sub
                End If

            Case System.Windows.Forms.Keys.T
                ' Runs only in menu 30 with mini window 4 shown.
                If MENU_code = 30 Then
                    If mini_win_ON(4) = ShowStatus.Show Then

                        Call Ckaiten_Click()

                    End If
                End If

            Case System.Windows.Forms.Keys.C
                ' In menu 53, C cuts a line, and Ctrl+C has the same key code, so it does too.
                If MENU_code = 53 Then
                    Call LineCut(True)

                End If

                'ぬりつぶしテスト
            Case System.Windows.Forms.Keys.H
                ' REDRAW_LOCK_SW is held at 1 for the length of the full redraw and cleared
                ' afterwards, the same pattern ChangeView uses for md -1.
                REDRAW_LOCK_SW = 1
                REDRAW_WIN()
                REDRAW_LOCK_SW = 0


        End Select

        Call DISP_TF_DT_CALL(1, 0)
        ' The status refresh runs before this check, so it still happens while the menu is locked
        ' or mouse movement is locked in menus 40 and 32.
        If (MENU_lock_sw = 1) Or (MENU_code = 40 And mouse_move_lock_sw = 1) Or (MENU_code = 32 And mouse_move_lock_sw = 1) Then Exit Sub
        Dim NEW_CURS As System.Windows.Forms.Cursor
        ' The current cursor is captured here and written back at the end of the routine.
        NEW_CURS = Cursor.Current

        If bs = 1 Then Exit Sub

        bs = 1

        bs = 0

        Cursor.Current = NEW_CURS

    End Sub
    '-------------------------------------------------------------------------------
    'USER指定座標を仮データ座標変換プロシージャー
    'Ver2.01
    '   INPUT X,Y:倍率小数サカイメ込みのＸ、Ｙ座標
    '          FM0:(0:画面座標/1:伸縮座標)
    '          Button:(1:Pset実行,0:非実行)
    '
    '   OUTPUT X,Y:用紙比率反映座標
    '
    '-------------------------------------------------------------------------------
    Public Sub ZAHYO_SCALE_TO_KARI(ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short, ByRef Button As Short)
        ' X and Y are changed in place. In measure mode with FM0 0 or 1, KYUSYU_PRC may snap the
        ' point (syu_flg 1), and the routine then returns without grid snapping. Otherwise the
        ' point is adjusted by HOUKO_8_PRC, snapped to the grid relative to the TF_IX(0) offset,
        ' shown, and returned in absolute form.
        Dim syu_flg As Short

        '寸法入力時
        If measure_F = 1 And FM0 < 2 Then
            Call KYUSYU_PRC(X, Y, FM0, syu_flg)

            If syu_flg = 1 Then

                '寸法入力中に位置合わせを行う可能性があるため
                'TF_IXx.KGX,TF_IXx.KGYの補正を加える。

                X = X - TF_IX(0).KGX
                ' The offset is removed only so the displayed text is relative to the alignment
                ' origin; adding it back keeps the snapped point in the frame it came in.
                Y = Y - TF_IX(0).KGY

                My.Forms.MIRACLE_1.zahyo_xy.Text = VB6.Format(X, "###0.00") & " : " & VB6.Format(Y, "###0.00")
                X = X + TF_IX(0).KGX
                Y = Y + TF_IX(0).KGY


                Exit Sub
            End If
        End If

        '45度シフトがないとき 部品配置範囲・店方向変更時の45度シフトで用いる振り分け文
        If FM0 < 2 Then
            ' Applied only when FM0 is 0 or 1; larger FM0 values skip this step and the grid snap.
            Call HOUKO_8_PRC(X, Y)
        End If


        'gxmode===0（0=sec、1=step、2=none）or 部品配置モード(DD_Data_MODULEX.ITASI_NOx <> 0)ならば自動的にｸﾞﾘｯﾄﾞ操作
        'TF_IX(0)の位置合わせより形状データのサカイメの方が優先する。
        X = X - TF_IX(0).KGX
        ' Removing the TF_IX(0) offset first makes grid lines fall on multiples of GX and GY
        ' measured from the alignment origin rather than from the sheet origin.
        Y = Y - TF_IX(0).KGY

        ' Snapping needs FM0 below 2, GRID_SW 1 and a positive GX_H*GY_H, plus either a cross
        ' cursor, a GetCurDis result, or one of the listed menu modes.
        If FM0 < 2 AndAlso GRID_SW = 1 And GX_H * GY_H > 0 AndAlso (My.Forms.work_dw.P1.Cursor Is Cursors.Cross Or GetCurDis() Or (MENU_code = 30 And SEL_ORG_SW = 1) Or MENU_code = 32 Or MENU_code = 49 Or MENU_code = 147 Or MENU_code = 118 Or MENU_code = 119) Then
            ' Rounds to the nearest grid step. With GX 10, X 14 gives Int(19/10)*10 = 10 and X 15
            ' gives 20. Int floors, so X -14 gives Int(-9/10)*10 = -10.
            X = Int((X + GX / 2) / GX) * GX
            Y = Int((Y + GY / 2) / GY) * GY
        End If

        ' The display is updated with coordinates relative to the alignment origin, before the
        ' offset is added back.
        Call My.Forms.MIRACLE_1.Zahyo_Update(X, Y)

        X = X + TF_IX(0).KGX
        Y = Y + TF_IX(0).KGY

    End Sub
    '-------------------------------------------------------------------------------
    'レイヤーの示すレイヤーの記号レイヤーであるか返す
    '   input   zk:レイヤー名
    '-------------------------------------------------------------------------------
    Public Function CheckSpecialLay(ByRef ZK As Short) As Boolean
        ' Attributes 2, 12 and 31 to 140 return True. The empty Case branches fall out of the
        ' Select to the final Return True. SetActiveLayer tests the same set inline.
        Select Case ZK
            Case 2, 12
            Case 31 To 140
            Case Else
                Return False
        End Select
        Return True
    End Function


    'VSWファイルが存在しないとき作る
    Public Sub SetVswFile()

        Dim PA As String
        Dim tmp As Short
        Dim c As String = ""

        Dim nam As String
        Dim buf As String
        ' Nothing is done when a VSW file already sits beside the current board file.
        nam = ChangeExtention(B_FILE_NAME, "VSW")
        If GetFileExists(nam) Then
            Exit Sub
        End If

        ' The template name depends on the layer count. A value of PNo - 1 up to 2 uses a fixed
        ' name; larger values are rounded up to an even number, so PNo 6 gives 5 + 1 = 6 and PNo 7
        ' gives 6. That number is turned into wide characters inside the name.
        tmp = PL_TBL(0).PNo - 1
        Select Case tmp
            Case Is <= 2

                buf = ResourcesGetString(7452) & ResourcesGetString(2879) & ResourcesGetString(7455) & ".VSW"
            Case Else

                tmp = tmp + tmp Mod 2

                buf = ResourcesGetString(7452) & UpgradeUtility.StrConv(CStr(tmp), UpgradeUtility.ConvCode.Wide) & ResourcesGetString(4464) & ResourcesGetString(7455) & ".VSW"
        End Select
        PA = PARA_DIR & buf
        ' With no template in PARA_DIR, no VSW file is created.
        If Not GetFileExists((PA)) Then
            Exit Sub
        End If

        FileCopy(PA, nam)
        ' When ConvertFmt does not return -1, c names a converted copy; it replaces the copied
        ' template and is then deleted.
        If ConvertFmt(nam, 5, c) <> -1 Then
            FileCopy(c, nam)
            FileDelete(c)

        End If

    End Sub
    'VSWファイルを作る
    Public Sub PutVswFile(Optional ByRef fp As String = "")
        ' An error from the delete resumes at the next statement, so writing is still attempted;
        ' an error from the write is passed on to the caller.
        On Error GoTo ErrorHandler
        Dim tmp As String
        If fp = "" Then
            tmp = B_FILE_NAME
        Else
            tmp = fp
        End If

        Dim nam As String = ChangeExtention(tmp, "VSW")

100:
        ' The old file is deleted first, so PutAllData writes a fresh file.
        FileDelete(nam)
        Dim fa As New FileAccessor
110:
        fa.PutAllData(nam, Vlay)
        Exit Sub
ErrorHandler:
        If Erl() = 110 Then
            Err.Raise(Err.Number, Err.Source, Err.Description)
        End If
        If Erl() = 100 Then
            Resume Next
        End If
        Resume Next
    End Sub
    'VSWファイルをよみこむ
    Public Sub GetVswFile(Optional ByRef fp As String = "")
        On Error GoTo ErrorHandler
        Dim tmp As String
        Dim i As Short
        Dim j As Short
        If fp = "" Then
            tmp = B_FILE_NAME
        Else
            tmp = fp
        End If
        With DataSet.ActiveBoardFile

            ' Vlay is reset to two view sets with every layer flag at 0. View 0 shows layer 0 and
            ' view 1 gets its name from the resources, so these defaults remain if loading fails,
            ' because every error resumes at the next statement.
            .Vlay.ReDimDatas(False, 1)

            For i = 0 To 1
                For j = 0 To 255
                    Vlay(i).LayOn(j) = 0
                Next j
            Next i
            Vlay(0).LayOn(0) = 1
            Vlay(1).Pname = ResourcesGetString(3321)

            Dim nam As String = ChangeExtention(tmp, "VSW")

100:
            Dim fa As New FileAccessor

            ' The layer view data is loaded using the board path, and the VSW contents are then
            ' read into Vlay over the defaults.
            .Vlay.Load(tmp)
            fa.GetAllData(nam, Vlay)
        End With

        Exit Sub
ErrorHandler:
        If Erl() = 100 Then
            Dim h As Integer = 0
            Resume Next
        End If
        Resume Next
    End Sub

    Public Sub ChangeView(ByRef id As Short, ByRef md As Short)
        'VSWファイルを適応 ver6.0.3.7
        Dim i As Short

        ' md 0 copies view id's flags onto layers 1 to 255. md 1 bitwise-Ands each layer's current
        ' KASI with the view flag, so it can only hide layers: KASI 1 with LayOn 0 gives 0. md -1
        ' only redraws, and any other md does nothing. Layer 0 is never changed.
        Select Case md
            'VSWのIDのレイヤーだけ表示  ver6.0.0.4
            Case 0
                For i = 1 To 255
                    DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetKASI(i, Vlay(id).LayOn(i))
                Next i


                'VSWのIDのレイヤー以外を入れる  ver6.0.0.4
            Case 1
                For i = 1 To 255
                    DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetKASI(i, TF_IX(i).KASI And Vlay(id).LayOn(i))
                Next i
            Case -1

                '　強制的にVSWを無効にする        Ver1.00.0006
                REDRAW_LOCK_SW = 1
                REDRAW_WIN()
                REDRAW_LOCK_SW = 0
        End Select
    End Sub

    Public Sub SetActiveLayer()

        Dim i As Short
        Dim tmp As Short
        Dim idx As Short

        tmp = 0
        idx = 0
        ' The candidate must be a flagged layer with KASI 0, PNo from 1 to PL_TBL(0).PNo - 1, and
        ' a special attribute. The smallest L_ZOK wins, and because the test is strict, ties keep
        ' the lowest index.
        For i = 1 To 255
            If Not (TF_IX(i).flg = 0) Then
                If TF_IX(i).KASI <> 0 Then Continue For
                If TF_IX(i).PNo < 1 Or TF_IX(i).PNo >= PL_TBL(0).PNo Then Continue For
                If (TF_IX(i).L_ZOK <> 2 And TF_IX(i).L_ZOK <> 12) And (TF_IX(i).L_ZOK < 31 Or TF_IX(i).L_ZOK > 140) Then Continue For
                If tmp = 0 Then
                    tmp = TF_IX(i).L_ZOK
                    idx = i
                Else
                    If TF_IX(i).L_ZOK < tmp Then
                        tmp = TF_IX(i).L_ZOK
                        idx = i
                    End If
                End If
            End If
        Next i
        ' With no candidate, the active layer and its button stay unchanged.
        If tmp = 0 Then Exit Sub

        Call ACT_NO_DISP_POS_SET(ACT_SOU_NO, i)
        Dim is1 As Short = CType(i - TOP_SOU_NO, Short)
        If is1 >= 0 And is1 <= yoko_sw_maxno Then
            With My.Forms.MIRACLE_1
                .sou(is1).ForeColor = System.Drawing.Color.Black
                .sou(is1).Checked = False
                .sou(is1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            End With
        End If
        ' The new active layer's button is highlighted only when its display position lies in the
        ' visible range TOP_SOU_NO to TOP_SOU_NO + yoko_sw_maxno.
        ACT_SOU_NO = idx
        Call ACT_NO_DISP_POS_SET(ACT_SOU_NO, ACTNO_DPOS)
        SOU_DISP_NO(ACTNO_DPOS) = 1
        Dim is0 As Short = CType(ACTNO_DPOS - TOP_SOU_NO, Short)
        If is0 >= 0 And is0 <= yoko_sw_maxno Then

            With My.Forms.MIRACLE_1
                .sou(is0).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                .sou(is0).Checked = True
                .sou(is0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                .L_COL(is0).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(SOU_L_COL(ACTNO_DPOS)))
                .F_COL(is0).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(SOU_F_COL(ACTNO_DPOS)))

            End With
        End If

    End Sub

    Public Sub ProcessInt(ByRef id As Short, ByRef md As Short)
    End Sub
    'ArtLayr.crをArtlayr.tfに変換                                'ver5.0.8.7
    'INPUT hnam$ :変換フォルダ名
    '      ＡＲＴ_ＴＢＬ()構造体にArtlayr.crのデータがはいった
    Public Function ConvertArtlayrtoTB(ByRef path As String, Optional ByRef fn As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim h_nam As String
        ' The file is path\fn, with fn defaulting to artlayr.cr. Mode 0 opens it with the name in
        ' Fdata(0), and each mode 1 call fills Fdata with one record's fields. On Error Resume
        ' Next means a failing statement does not stop the read, and True is returned once the
        ' loop ends.
        ConvertArtlayrtoTB = False
        Dim TempFileName As String
        If fn = "" Then
            TempFileName = "artlayr.cr"
        Else
            TempFileName = fn
        End If
        h_nam = path & "\" & TempFileName

        ArtTno = 0
        ReDim ArtTbl(0)
        Dim Fdata(20) As String
        Fdata(0) = h_nam
        If Not GetTextFile(0, Fdata) Then Exit Function

        While GetTextFile(1, Fdata)
            ' ArtTbl grows one element per record, and ArtTno ends as the record count. An empty
            ' file leaves ArtTno 0 and ArtTbl holding one blank element.
            ReDim Preserve ArtTbl(ArtTno)
            ArtTbl(ArtTno).LNO = CShort(Val(Fdata(0)))
            ArtTbl(ArtTno).ano = CShort(Val(Fdata(1)))
            ArtTbl(ArtTno).col = CStr(Fdata(2))
            ArtTbl(ArtTno).mod_Renamed = CStr(Fdata(3))
            ArtTbl(ArtTno).wmd = CStr(Fdata(4))
            ArtTbl(ArtTno).smd = CStr(Fdata(5))
            ArtTno = ArtTno + 1
        End While
        ConvertArtlayrtoTB = True
        Exit Function
ErrorHandler:
        Resume Next
    End Function
    'Artlayr.tfをartlayr.crに変換
    'INPUT hnam$ :変換フォルダ名
    '      ＡＲＴ_ＴＢＬ()構造体にArtlayr.crのデータがはいった
    Public Function ConvertTBtoArtlayr(ByRef path As String, Optional ByRef fn As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim h_nam As String
        ConvertTBtoArtlayr = False

        Dim TempFileName As String
        If fn = "" Then
            TempFileName = "artlayr.cr"
        Else
            TempFileName = fn
        End If
        h_nam = path & "\" & TempFileName
        Dim Fdata(20) As String

        ' Mode 0 creates the file with two header lines taken from the resources; the first
        ' carries the file name.
        Fdata(0) = h_nam
        Fdata(1) = ResourcesGetString(7493) & "(artlayr.cr)"
        Fdata(2) = ResourcesGetString(7494)
        If Not PutTextFile(0, Fdata) Then Exit Function
        Dim i As Short
        For i = 0 To ArtTno - 1
            ' Numbers are written without padding zeros. Strings are left-aligned by the "!" flag
            ' and space-padded to widths of 10, 5, 7 and 7, which gives fixed-width columns.
            Fdata(0) = VB6.Format(ArtTbl(i).LNO, "##0")
            Fdata(1) = VB6.Format(ArtTbl(i).ano, "##0")
            Fdata(2) = VB6.Format(ArtTbl(i).col, "!" & New String("@"c, 10))
            Fdata(3) = VB6.Format(ArtTbl(i).mod_Renamed, "!" & New String("@"c, 5))
            Fdata(4) = VB6.Format(ArtTbl(i).wmd, "!" & New String("@"c, 7))
            Fdata(5) = VB6.Format(ArtTbl(i).smd, "!" & New String("@"c, 7))

            If Not PutTextFile(6, Fdata) Then Exit Function
        Next i

        ' Mode -1 finishes the file after the last record. A failing record write returns False
        ' before this point.
        Call PutTextFile(-1, Fdata)
        ConvertTBtoArtlayr = True
        Exit Function
ErrorHandler:
        Resume Next

    End Function

    ''' <summary>
    ''' Shift+F5: back to the whole board, as the monitor's home key does.
    ''' </summary>
    Private Sub HomePos()
        BAI = 0.5
        Call ZOOM_out_prc()
    End Sub

    ''' <summary>
    ''' The encoder of a MIME type ("image/jpeg"), or Nothing.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        ' The first encoder whose MIME type matches the string exactly is returned.
        For Each enc As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If enc.MimeType = mimeType Then Return enc
        Next
        Return Nothing
    End Function

End Module
