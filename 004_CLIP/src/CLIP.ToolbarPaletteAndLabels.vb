' Handles the capture form's screen capture, its floating tool windows, the drawing tools, the
' color and line-width palette and the movable label panels. Restoring the window after a capture
' request grabs the whole primary screen into _pic_Capture as a new page, and that image also
' becomes the backup that the Initialize tool restores. The eighteen tool check boxes act as one
' exclusive group: ToolItem_Select clears the others and resets M_MODE, and the handler then sets
' the mode for the chosen tool. Labels are ten ImagePanels hosted on _pic_Capture and copied to
' and from LY_DATA slots 1 to 10. The ToolItem, ToolBar, LineShape, LABEL, LList and HANDL
' initializers fill the arrays that the handlers index, so they must run before those handlers
' fire.
Imports Common.CollectionUtility
Imports Common.CaseUtility
Imports Common.PathUtility
Imports System.Math
Imports Common.FileUtility
Imports Common.DirectoryUtility
Imports Common.Declare_System
Imports Common.LYDATA_MODULE
Imports Common.UpgradeUtility
Imports CLIP.GlobalData

Partial Friend Class CLIP
    Inherits System.Windows.Forms.Form

    'ｳｨﾝﾄﾞｳｻｲｽﾞ変更   ☆☆⑧
    '----------------------------------------------------------------------
    Private Sub CLIP_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim mainform_waidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim bmap As Bitmap ' ﾃﾞｨｽﾌﾟﾚｲｻｲｽﾞの画面ｺﾋﾟｰ用
        Dim bmapGraph As Graphics
        ' When minimized, only the title changes; no capture is taken.
        If Me.WindowState = FormWindowState.Minimized Then '最小化
            Me.Text = ResourcesGetString(5240)
        End If
        ' A capture runs only on the first Normal-state resize after WAIT_SW is set to 1, and
        ' WAIT_SW is cleared at once so later resizes do not capture again.
        If Me.WindowState = FormWindowState.Normal And WAIT_SW = 1 Then  'キャプチャ
            ' GAMEN_NO 0 means no page exists yet, so there is nothing to save before switching to
            ' the new page.
            If GAMEN_NO > 0 Then Call Save_Image(1)
            WAIT_SW = 0
            ' The form is hidden and the message queue drained so the form itself is not in the
            ' copied screen image.
            Me.Visible = 0 'ｷｬﾌﾟﾁｬｰするとゴミが出るので消してﾘﾀｰﾝにする
            Call Sleep(200)  'Wait
            Application.DoEvents()

            ' The form is stretched one pixel past the screen on each axis so it covers the full
            ' display after the capture.
            Me.SetBounds(0, 0, Screen.PrimaryScreen.Bounds.Width + 1, Screen.PrimaryScreen.Bounds.Height + 1)

            ' The bitmap is sized to the primary screen, so on a 1920x1080 display CopyFromScreen
            ' fills a 1920x1080 image starting at the screen's top-left corner.
            bmap = New Bitmap(mainform_waidth, Screen.PrimaryScreen.Bounds.Height)
            bmapGraph = Graphics.FromImage(bmap)
            bmapGraph.CopyFromScreen(Screen.PrimaryScreen.Bounds.Left, Screen.PrimaryScreen.Bounds.Top, 0, 0, Screen.PrimaryScreen.Bounds.Size) ' ﾃﾞｨｽﾌﾟﾚｲｻｲｽﾞで画面をｺﾋﾟｰ

            _pic_Capture.BackgroundImage = CopyBitmap(bmap, New Rectangle(0, 0, bmap.Width, bmap.Height))

            '再描画用バックアップ
            BackUp_BackGround = DirectCast(_pic_Capture.BackgroundImage.Clone(), Bitmap)

            ' Only the Graphics is released here; bmap is disposed after the form is shown again,
            ' because _pic_Capture holds a separate copy.
            bmapGraph.Dispose()

            ' -------------------------------------------------------- 20071013 追加 ここから 
            GAMEN_NO_MAX = GAMEN_NO_MAX + 1 'キャプチャ完了
            ' The new page number is always the new maximum, so a capture appends a page after
            ' every existing one.
            GAMEN_NO = GAMEN_NO_MAX 'キャプチャ完了
            Call Save_Image(0)
            Call Load_Image(1, GAMEN_NO)
            ' The page menu entry for the new page is revealed only after the image is saved and
            ' loaded.
            mn_MoniterList(GAMEN_NO).Visible = 1

            'ﾍﾟｰｼﾞ数が上限に達した(8Byte)
            If GAMEN_NO_MAX = 8 Then _Menu_InputMode.Enabled = 0
            ' Once at least one page exists, the zip command becomes available.
            _Menu_ZipTo.Enabled = 1
            ' -------------------------------------------------------- 20071013 追加 ここまで

            Application.DoEvents()
            Me.Visible = 1
            ' The title shows the file name and BAI formatted to one or two decimals, so a BAI of
            ' 1.25 appears as 1.25 and 2 appears as 2.0.
            Me.Text = TTL0 & "        " & B_FILE_NAME & ResourcesGetString(38) & Format(BAI, "0.0#")
            bmap.Dispose()
        End If

    End Sub

    '　ネガ反転　　　　　　　　　　　　 ☆☆③
    '----------------------------------------------------------------------
    Private Sub _Menu_Nega_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Menu_Nega.Click

        Dim BMap As Bitmap
        ' The size comes from the current background, so the inversion covers the whole image.
        Dim XSize As Single = _pic_Capture.BackgroundImage.Width
        Dim YSize As Single = _pic_Capture.BackgroundImage.Height

        Dim fStrm As System.IO.FileStream    '20070813

        BMap = CopyBitmap(CType(_pic_Capture.BackgroundImage, Bitmap), New Rectangle(0, 0, CInt(XSize), CInt(YSize)))
        ' ColorRevBmp produces the inverted copy that is then passed through a temporary BMP file.
        BMap = ColorRevBmp(BMap)
        BMap.Save(TEMP_DIR & "f31img.bmp", System.Drawing.Imaging.ImageFormat.Bmp)

        ' The image is loaded from an open stream and copied into a new Bitmap inside the Using
        ' block, so the result does not depend on the stream that is closed afterward or on the
        ' temporary file deleted later.
        fStrm = System.IO.File.Open(TEMP_DIR & "f31img.bmp", System.IO.FileMode.Open)
        Try
            Using img As Image = Image.FromStream(fStrm)
                BMap = New Bitmap(img)
            End Using
        Finally
            fStrm.Close()
            fStrm.Dispose()
        End Try
        ''戻す----------------------------------------------------------------
        _pic_Capture.BackgroundImage = CopyBitmap(BMap, New Rectangle(0, 0, BMap.Width, BMap.Height))
        ' UPDATE_sw marks the page as changed after the inversion.
        UPDATE_sw = 1
        ''----------------------------------------------------------------

        FileDelete(TEMP_DIR & "f31img.bmp")
        FileDelete(TEMP_DIR & "f32img.bmp")

    End Sub


    Private Sub _Menu_LabelCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Menu_LabelCol.Click
    End Sub


#Region "ツールバー関連(分割中)"
    'ツールバー初期化
    '----------------------------------------------------------------------
    Private Sub ToolItem_Initialize()

        ' The array positions must match the Case numbers in _tool_CheckedChanged; moving a button
        ' here changes which mode it selects.
        ReDim TOOL_ITEM(17)
        TOOL_ITEM(0) = _tool_Line
        TOOL_ITEM(1) = _tool_Circle
        TOOL_ITEM(2) = _tool_PathLine
        TOOL_ITEM(3) = _tool_FillCircle
        TOOL_ITEM(4) = _tool_Rectangle
        TOOL_ITEM(5) = _tool_FillRectangle
        TOOL_ITEM(6) = _tool_Fill
        TOOL_ITEM(7) = _tool_Undo
        TOOL_ITEM(8) = _tool_Label
        TOOL_ITEM(9) = _tool_DelLabel

        TOOL_ITEM(10) = _tool_EditLabel
        TOOL_ITEM(11) = _tool_AreaDelete
        TOOL_ITEM(12) = _tool_Cut
        TOOL_ITEM(13) = _tool_Paste
        TOOL_ITEM(14) = _tool_CutMove
        TOOL_ITEM(15) = _tool_CutDelete
        TOOL_ITEM(16) = _tool_PageList
        TOOL_ITEM(17) = _tool_PageInitialize

        For ii As Integer = 0 To 17
            AddHandler TOOL_ITEM(ii).CheckedChanged, AddressOf Me._tool_CheckedChanged
        Next

        ' Passing -1 matches no button, so every tool starts unchecked and M_MODE starts at None.
        Call ToolItem_Select(-1)
    End Sub

    'ToolItemのチェックを外す
    '----------------------------------------------------------------------
    Public Sub ToolItem_Select(ByVal index As Integer)

        ' Setting Checked to False raises CheckedChanged on each button, and this flag makes
        ' _tool_CheckedChanged ignore those events so clearing cannot re-enter the handler.
        TOOL_INITIALIZE = True
        SELECT_TOOL = index

        For ii As Integer = 0 To TOOL_ITEM.Count - 1
            ' The button at index keeps its Checked state and its color, so the caller's yellow
            ' highlight survives; with -1 every button is cleared.
            If Not (ii = index) Then
                TOOL_ITEM(ii).Checked = False
                TOOL_ITEM(ii).BackColor = System.Drawing.Color.DarkGray
            End If
        Next ii

        ' The mode is always reset here, so callers must set M_MODE after calling this routine and
        ' not before.
        M_MODE = MENU_MODE.None
        _pic_Capture.Refresh()

        TOOL_INITIALIZE = False
    End Sub

    'ボタンのクリック イベントハンドラ
    Private Sub _tool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Ignores the CheckedChanged events that ToolItem_Select raises while it clears the
        ' buttons.
        If TOOL_INITIALIZE Then
            Return
        End If

        Dim ii As Integer = GetSelectedIndex(CType(sender, Control), TOOL_ITEM)
        ' Clicking the tool that is already active turns it off and returns to no tool and M_MODE
        ' None.
        If ii = SELECT_TOOL Then
            ToolItem_Select(-1)
            Exit Sub
        End If

        DirectCast(sender, CheckBox).BackColor = System.Drawing.Color.Yellow
        ' This must come before the Select Case, because ToolItem_Select resets M_MODE to None and
        ' the cases then set the new mode.
        Call ToolItem_Select(ii)

        ' Changing tools ends any label selection and hides the eight resize handles.
        If LABEL_EDIT > -1 Then
            LABEL_EDIT = -1
            Call HANDL_DISP(False)
        End If

        Select Case ii
            Case 0      '　　　線描き
                M_MODE = MENU_MODE.Line
                OBJECT_FILLS = False
            Case 1      '　　　円描き
                M_MODE = MENU_MODE.Circle
                OBJECT_FILLS = False
            Case 2      '　　　フリーハンド描き
                M_MODE = MENU_MODE.PathLine
                OBJECT_FILLS = False


            ' The filled circle and filled rectangle tools reuse the outline modes and differ only
            ' through OBJECT_FILLS.
            Case 3      '　　　円(塗り潰し)描き
                M_MODE = MENU_MODE.Circle
                OBJECT_FILLS = True
            Case 4      '　　　四角描き
                M_MODE = MENU_MODE.Rectangle
                OBJECT_FILLS = False
            Case 5      '　　　四角(塗り潰し)描き
                M_MODE = MENU_MODE.Rectangle
                OBJECT_FILLS = True
            Case 6      '　　　塗り潰し(制限)
                M_MODE = MENU_MODE.Fills

            ' Undo and Initialize act once and clear the selection at once, so they never stay
            ' checked.
            Case 7      '　　　元に戻す
                _pic_Capture.BackgroundImage = CType(BackUp_UndoBitmap.Clone(), Image)
                Call ToolItem_Select(-1)
                '----------------------------------------------------------------
            Case 8      '　　　ラベルの貼り付け
                ' The limit counts visible label panels; at or above LABEL_LIMIT a message is
                ' shown and the button stays highlighted with M_MODE left at None.
                If LABEL_COUNT() >= LABEL_LIMIT Then
                    MessageBox.Show(ResourcesGetString(6649))
                    Exit Sub
                End If

                ' The new label goes into the first hidden panel found by LABEL_NOW, and the label
                ' picker panel is shown.
                LABEL_EDIT = LABEL_NOW()
                M_MODE = MENU_MODE.LabelDrag
                PICT_TABLE(2).Visible = 1
                '----------------------------------------------------------------
            Case 9      '　　　ラベルの削除

                M_MODE = MENU_MODE.LabelDelete

                If LABEL_EDIT <> -1 Then Call LABEL_DATA(LABEL_EDIT).PanelDelete()

                '----------------------------------------------------------------
            Case 10     '　　　文字列の変更
                M_MODE = MENU_MODE.StringEdit

                '----------------------------------------------------------------
            Case 11     '　　　範囲消去
                M_MODE = MENU_MODE.Eraser

            Case 12     '　　　切断データ
                M_MODE = MENU_MODE.CutAdd
                WindowShow(My.Forms.Cut, Me, False)
            Case 13
                ' Paste is refused once CUT_COUNT reaches CUT_LIMIT, in the same way as for
                ' labels.
                If CUT_COUNT() >= CUT_LIMIT Then
                    MessageBox.Show(ResourcesGetString(6648))
                    Exit Sub
                End If

                CUT_EDIT = CUT_NOW()
                M_MODE = MENU_MODE.CutPaste
                WindowShow(My.Forms.Cut, Me, False)
            Case 14
                ' Move starts with no cut chosen, so both the edit and hit indexes are cleared.
                CUT_EDIT = -1
                CUT_INDEX = -1
                M_MODE = MENU_MODE.CutMove
            Case 15
                M_MODE = MENU_MODE.CutDelete
            Case 16
                WindowShow(My.Forms.Page, Me, True)

            Case 17     '　　　Initialize(制限)
                ' Restores the screen image saved by the last capture in CLIP_Resize, discarding
                ' all drawing made since.
                _pic_Capture.BackgroundImage = CType(BackUp_BackGround.Clone(), Image)
                Call ToolItem_Select(-1)
        End Select

    End Sub


    'ウィンドウ管理用ツールバー
    '----------------------------------------------------------------------
    Private Sub ToolBar_Initialize()

        ' Index 0 is the tool box, 1 the color palette and 2 the label picker; each index pairs a
        ' drag label, a panel, a close button and a menu item.
        ReDim PICT_LABEL(2), PICT_TABLE(2), PICT_CLOSE(2), PICT_STRIP(2)

        PICT_LABEL(0) = _lbl_ToolBox
        PICT_TABLE(0) = _pnl_ToolBox
        PICT_CLOSE(0) = _btn_tClose
        PICT_STRIP(0) = _Menu_WinTool

        PICT_LABEL(1) = _lbl_ColorPalette
        PICT_TABLE(1) = _pnl_ColorPalette
        PICT_CLOSE(1) = _btn_cClose
        PICT_STRIP(1) = _Menu_WinColor

        PICT_LABEL(2) = _lbl_LabelSelect
        PICT_TABLE(2) = _pnl_LabelSelect
        PICT_CLOSE(2) = _btn_lClose
        ' The label picker has no menu item, so later code must test PICT_STRIP for Nothing before
        ' using it.
        PICT_STRIP(2) = Nothing

        For ii As Integer = 0 To 2
            AddHandler PICT_LABEL(ii).MouseDown, AddressOf Me._lbl_ToolBox_MouseDown
            AddHandler PICT_LABEL(ii).MouseMove, AddressOf Me._lbl_ToolBox_MouseMove
            AddHandler PICT_LABEL(ii).MouseUp, AddressOf Me._lbl_ToolBox_MouseUp

            AddHandler PICT_CLOSE(ii).Click, AddressOf Me._btn_Close_Click

            If Not (PICT_STRIP(ii) Is Nothing) Then
                AddHandler PICT_STRIP(ii).Click, AddressOf Me._Menu_Win_Click
            End If
        Next

    End Sub

    'マウスダウンイベントハンドラ
    Private Sub _lbl_ToolBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Records which floating panel is being dragged, using the position of the clicked
            ' label in PICT_LABEL.
            PICT_IND = CShort(GetSelectedIndex(CType(sender, Control), PICT_LABEL))
            PICT_DR_SW = 1
        End If
    End Sub

    'マウスムーブイベントハンドラ
    Private Sub _lbl_ToolBox_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left And PICT_DR_SW = 1 Then
            ' e.X and e.Y are relative to the dragged label, so the panel moves by the pointer's
            ' offset from that label's origin on each move; a pointer 6 pixels right of the origin
            ' shifts the panel 6 pixels right.
            PICT_TABLE(PICT_IND).Left = PICT_TABLE(PICT_IND).Left + e.X
            PICT_TABLE(PICT_IND).Top = PICT_TABLE(PICT_IND).Top + e.Y
        End If
    End Sub

    'マウスアップイベントハンドラ
    Private Sub _lbl_ToolBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If PICT_DR_SW = 1 Then
            PICT_DR_SW = 0
        End If
    End Sub

    'ボタンのクリック イベントハンドラ
    Private Sub _btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The close button's position in PICT_CLOSE selects the panel to hide, and the matching
        ' menu check is cleared so the menu stays in step.
        Dim P_INDEX As Integer = GetSelectedIndex(CType(sender, Control), PICT_CLOSE)

        PICT_TABLE(P_INDEX).Hide()
        If Not (PICT_STRIP(P_INDEX) Is Nothing) Then
            PICT_STRIP(P_INDEX).Checked = False
        End If

    End Sub

    'ツールバークリック
    Private Sub _Menu_Win_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim P_INDEX As Integer = GetSelectedIndex(CType(sender, ToolStripItem), PICT_STRIP)
        ' A sender not found in PICT_STRIP is ignored.
        If P_INDEX <= -1 Then
            Exit Sub
        End If

        ' The menu check is toggled by hand, and the panel's visibility then follows the new check
        ' state.
        PICT_STRIP(P_INDEX).Checked = Not PICT_STRIP(P_INDEX).Checked

        If PICT_STRIP(P_INDEX).Checked = True Then
            PICT_TABLE(P_INDEX).Show()
        Else
            PICT_TABLE(P_INDEX).Hide()
        End If
    End Sub

#End Region

    '----------------------------------------------------------------------
    Private Sub LineShape_Initialize()
        ' The four line samples are indexed by LINE_W_SW, from 0 to 3.
        ReDim LN(3)
        LN(0) = LN_0
        LN(1) = LN_1
        LN(2) = LN_2
        LN(3) = LN_3
    End Sub

#Region "カラーパレット"

    'カラーパレット
    Private Sub _pnl_ColorPalette_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _pnl_ColorPalette.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' The old selection loses its red border before the new one is chosen, so only one
            ' sample is marked.
            LN(LINE_W_SW).BorderColor = System.Drawing.Color.Black

            ' The click's Y position picks a sample by band: 5 to 11 gives 0, 13 to 20 gives 1, 23
            ' to 30 gives 2 and 37 to 43 gives 3; a click between bands keeps the previous choice.
            If Range((e.Location.Y), 5, 11) Then
                LINE_W_SW = 0
            End If
            If Range((e.Location.Y), 13, 20) Then
                LINE_W_SW = 1
            End If
            If Range((e.Location.Y), 23, 30) Then
                LINE_W_SW = 2
            End If
            If Range((e.Location.Y), 37, 43) Then
                LINE_W_SW = 3
            End If

            LN(LINE_W_SW).BorderColor = System.Drawing.Color.Red
            ' The drawing width is the sample's border width scaled by BAI; a width of 3 with BAI
            ' 1.5 gives 4.5.
            LINE_WIDTH = LN(LINE_W_SW).BorderWidth * BAI

        End If

    End Sub

    Private Sub _lbl_Palette_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles _lbl_Palette15.MouseDown, _lbl_Palette7.MouseDown, _lbl_Palette14.MouseDown, _lbl_Palette6.MouseDown, _
                _lbl_Palette13.MouseDown, _lbl_Palette5.MouseDown, _lbl_Palette12.MouseDown, _lbl_Palette11.MouseDown, _
                _lbl_Palette10.MouseDown, _lbl_Palette4.MouseDown, _lbl_Palette3.MouseDown, _lbl_Palette2.MouseDown, _
                _lbl_Palette9.MouseDown, _lbl_Palette1.MouseDown, _lbl_Palette8.MouseDown, _lbl_Palette0.MouseDown

        ' The chosen color is taken from the clicked swatch's background color.
        SYSCOL = DirectCast(sender, Label).BackColor

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right click keeps the RGB values but sets alpha to 125, giving a semi-transparent
            ' version of the swatch color.
            SYSCOL = Color.FromArgb(125, SYSCOL.R, SYSCOL.G, SYSCOL.B)
        End If

        _lbl_SysCol.BackColor = SYSCOL

    End Sub

#End Region


    '----------------------------------------------------------------------
    Private Sub _Menu_WinBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Menu_WinBar.Click
        ' The menu check and the strip's visibility are kept equal by toggling the check first.
        _Menu_WinBar.Checked = Not _Menu_WinBar.Checked
        _Menu_StripMenu.Visible = _Menu_WinBar.Checked
    End Sub

    '----------------------------------------------------------------------
    Private Sub _Menu_StatusBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Menu_StatusBar.Click
        _Menu_StatusBar.Checked = Not _Menu_StatusBar.Checked
        _StatusBar.Visible = _Menu_StatusBar.Checked
    End Sub

    '====================================================================================
    Private Sub LABEL_Initialize()
        ' Ten label panels, indexes 0 to 9, are created once and added as children of _pic_Capture
        ' so they are drawn over the captured image.
        ReDim LABEL_DATA(9)
        For ii As Integer = 0 To 9
            LABEL_DATA(ii) = New ImagePanel()
            LABEL_DATA(ii).SetIndex(ii)
            _pic_Capture.Controls.Add(LABEL_DATA(ii))
        Next


    End Sub

    ''' <summary>
    ''' Returns the index of the first hidden panel, which is the number of visible panels before
    ''' it; with panels visible, hidden, visible it returns 1, and with all ten visible it returns
    ''' 10.
    ''' </summary>
    Private Function LABEL_NOW() As Integer
        LABEL_NOW = 0
        For Each l As ImagePanel In LABEL_DATA
            If l.Visible = False Then
                Exit For
            End If
            LABEL_NOW = LABEL_NOW + 1
        Next
    End Function

    ''' <summary>
    ''' Counts every visible panel wherever it sits; for visible, hidden, visible it returns 2, so
    ''' it can differ from LABEL_NOW.
    ''' </summary>
    Private Function LABEL_COUNT() As Integer
        LABEL_COUNT = 0
        For Each l As ImagePanel In LABEL_DATA
            If l.Visible = True Then
                LABEL_COUNT = LABEL_COUNT + 1
            End If
        Next
    End Function

    'ラベルデータ取得
    '----------------------------------------------------------------------
    Public Sub LABEL_DATA_FLOAD()
        ' Any failing statement is skipped and the loop continues with the next line.
        On Error GoTo L0
        Dim ii As Short
        Dim M_NO As Short = IM_NO
        ' 4Byte Start☆☆☆
        For ii = 1 To 10
            ' LY_DATA slot ii feeds panel ii-1, and slot 0 feeds no panel; when LY_DATA has fewer
            ' than ii+1 entries the panel is reset, so a 5-entry array loads panels 0 to 3 and
            ' resets 4 to 9.
            If ii < LY_DATA.Count Then
                LABEL_DATA(ii - 1).SetImage(LY_DATA(ii)) '20080502
            Else
                LABEL_DATA(ii - 1).Reset()
            End If
        Next

        ' 4Byte End ☆☆☆
        Exit Sub
L0:
        Resume Next
    End Sub

    'ラベルデータ取得
    '----------------------------------------------------------------------
    Public Sub LABEL_DATA_GET()
        On Error GoTo L0
        Dim ii As Short
        Dim M_NO As Short = IM_NO
        ' 4Byte End ☆☆☆

        ReDim LY_DATA(10)
        ' LY_DATA is rebuilt with 11 entries; slot 0 is only initialized, and slots 1 to 10
        ' receive panels 0 to 9, matching the layout LABEL_DATA_FLOAD reads.
        LY_DATA(0).Initialize()
        ' 4Byte Start☆☆☆
        For ii = 1 To 10
            LY_DATA(ii).Initialize()
            LABEL_DATA(ii - 1).GetImage(LY_DATA(ii)) '20080502
        Next


        ' When INIT_SW is 1, the current tool is applied again, which also unchecks the other
        ' buttons and resets M_MODE to None.
        If INIT_SW = 1 Then
            ToolItem_Select(SELECT_TOOL)
        End If
        Exit Sub
L0:
        Resume Next
    End Sub

    'ラベルリスト設定
    'ちょっとわかりにくいけれど、ラベルの絵表示を作る必要がある
    '----------------------------------------------------------------------
    Private Sub LList_Initialize()

        'PictureBoxの設定
        ReDim LABEL_LIST(9)
        ' These ten boxes form a scrolling window onto _il_LabelList.
        LABEL_LIST(0) = _pic_Label0
        LABEL_LIST(1) = _pic_Label1
        LABEL_LIST(2) = _pic_Label2
        LABEL_LIST(3) = _pic_Label3
        LABEL_LIST(4) = _pic_Label4
        LABEL_LIST(5) = _pic_Label5
        LABEL_LIST(6) = _pic_Label6
        LABEL_LIST(7) = _pic_Label7
        LABEL_LIST(8) = _pic_Label8
        LABEL_LIST(9) = _pic_Label9


    End Sub

    Private Sub _pic_Label_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _pic_Label1.MouseDown, _pic_Label0.MouseDown, _pic_Label9.MouseDown, _pic_Label7.MouseDown, _pic_Label6.MouseDown, _pic_Label5.MouseDown, _pic_Label4.MouseDown, _pic_Label3.MouseDown, _pic_Label2.MouseDown, _pic_Label8.MouseDown

        Dim Index As Integer
        ' The clicked box's position in LABEL_LIST is combined with the scroll offset to find the
        ' image.
        Index = GetSelectedIndex(CType(sender, Control), LABEL_LIST)

        If LABEL_COUNT() >= LABEL_LIMIT Then
            MessageBox.Show("だめー")
            Exit Sub
        End If

        ' The new label is placed in the first hidden panel, as with the Label tool button.
        LABEL_EDIT = LABEL_NOW()

        M_MODE = MENU_MODE.LabelDrag
        ' Each scroll step moves the window by two images; box 4 at scroll value 3 selects image
        ' 10.
        LABEL_NO = Index + (_vs_Label.Value * 2)
        shpLabel_Refresh()
    End Sub

    'スクロールバー
    Private Sub _vs_Label_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles _vs_Label.Scroll
        Call shpLabel_Refresh()
    End Sub

    'ラベル設定
    Private Sub shpLabel_Refresh()
        ' The highlight is shown only when LABEL_NO falls within Range of the current window start
        ' and start plus 10.
        _shp_Label.Visible = Range(LABEL_NO, _vs_Label.Value * 2, (_vs_Label.Value * 2) + 10)

        ' The highlight is moved onto the box that shows LABEL_NO, found by removing the window
        ' start.
        If _shp_Label.Visible = True Then _shp_Label.Location = LABEL_LIST(LABEL_NO - (_vs_Label.Value * 2)).Location

        For ii As Integer = 0 To LABEL_LIST.Count - 1
            ' Box ii shows image start plus ii, so at scroll value 2 the boxes show images 4 to
            ' 13.
            LABEL_LIST(ii).Image = _il_LabelList.Images((_vs_Label.Value * 2) + ii)
            LABEL_LIST(ii).Refresh()
        Next

        _shp_Label.Refresh()

    End Sub

    'ラベル設定キャンセル
    Private Sub _btn_StringCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_StringCancel.Click
        _pnl_StringEdit.Visible = 0
    End Sub

    'ラベル設定
    Private Sub _btn_StringSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_StringSet.Click

        ' The text is applied only when a label is being edited; the panel is hidden in either
        ' case.
        If LABEL_EDIT > -1 Then LABEL_DATA(LABEL_EDIT).Label = _txt_StringEdit.Text
        _pnl_StringEdit.Visible = 0

    End Sub

    'ラベルの文字編集 -------------------------------------------
    '----------------------------------------------------------------------
    Public Sub LabelEdit(ByVal Index As Integer)
        LABEL_EDIT = Index
        ' Adding _pic_Capture.Location turns the label's position on the capture into a form
        ' position, so the edit box opens over the label.
        _pnl_StringEdit.Location = Point.Add(_pic_Capture.Location, New Size(LABEL_DATA(LABEL_EDIT).Location))
        _txt_StringEdit.Text = LABEL_DATA(LABEL_EDIT).Label
        _pnl_StringEdit.Visible = True
        _txt_StringEdit.Focus()

        ' This unchecks every tool except index 10 and leaves M_MODE at None.
        Call ToolItem_Select(10)
    End Sub

    'ラベルの文字選択 -------------------------------------------
    '----------------------------------------------------------------------
    Public Sub LabelSelect(ByVal Index As Integer)
        LABEL_EDIT = Index
        Call HANDL_DISP_LOCATE()
    End Sub

    '----------------------------------------------------------------------
    Private Sub HANDL_Initialize()
        ' The eight handles are the four corners and four edge midpoints, ordered left to right
        ' and top to bottom.
        ReDim HANDL(7)
        HANDL(0) = _pnl_LS_lt
        HANDL(1) = _pnl_LS_ct
        HANDL(2) = _pnl_LS_rt
        HANDL(3) = _pnl_LS_lc
        HANDL(4) = _pnl_LS_rc
        HANDL(5) = _pnl_LS_lb
        HANDL(6) = _pnl_LS_cb
        HANDL(7) = _pnl_LS_rb

        Call HANDL_DISP(False)
    End Sub

    '20120212
    Public Sub HANDL_DISP(ByVal Value As Boolean)
        For Each p As Panel In HANDL
            p.Visible = Value
        Next
    End Sub
    '----------------------------------------------------------------------
    Private Sub HANDL_DISP_LOCATE()
        ' The interval is the gap that HANDL_DISP_LOCATE allows for the handle size when placing
        ' the right and bottom handles.
        Dim HANDL_Interval = 10

        Dim HANDL_Size = LABEL_DATA(LABEL_EDIT).Size
        Dim HANDL_Position As Point
        ' The label's top-left corner in form coordinates, which anchors every handle.
        HANDL_Position = Point.Add(_pic_Capture.Location, New Size(LABEL_DATA(LABEL_EDIT).Location))

        ' With a 10x10 handle, a label of 80x40 at form point (100,74) gives top-left (90,64),
        ' top-center (130,64), top-right (180,64), the middle row at Y 89, and the bottom row at
        ' (90,114), (130,114) and (180,114).
        _pnl_LS_lt.Location = Point.Subtract(HANDL_Position, _pnl_LS_lt.Size)
        _pnl_LS_ct.Location = Point.Add(_pnl_LS_lt.Location, New Size(HANDL_Size.Width / 2, 0))

        _pnl_LS_rt.Location = Point.Add(_pnl_LS_lt.Location, New Size(HANDL_Size.Width + HANDL_Interval, 0))

        _pnl_LS_lc.Location = Point.Add(_pnl_LS_lt.Location, New Point(0, (HANDL_Size.Height + HANDL_Interval) / 2))
        ' The right-middle and bottom-center and bottom-right handles reuse the X and Y values
        ' already set on other handles, so this order of assignment must be kept.
        _pnl_LS_rc.Location = New Point(_pnl_LS_rt.Left, _pnl_LS_lc.Top)

        _pnl_LS_lb.Location = Point.Add(HANDL_Position, New Point(-HANDL_Interval, HANDL_Size.Height))
        _pnl_LS_cb.Location = New Point(_pnl_LS_ct.Left, _pnl_LS_lb.Top)
        _pnl_LS_rb.Location = New Point(_pnl_LS_rt.Left, _pnl_LS_lb.Top)

        ' The handles are shown only after all eight positions are set.
        Call HANDL_DISP(True)
    End Sub


End Class
