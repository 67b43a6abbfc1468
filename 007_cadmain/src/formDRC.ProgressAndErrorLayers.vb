' Drives the DRC dialog during and after a check. Progress labels are filled from the native DRC
' progress query. Command buttons are locked or released by run state and by the layer mode in
' BDRCType. The layer-panel scrollbar range follows the tab control's height. Error-layer deletion
' gathers the error layers named by flagged line, circle and text records, asks for confirmation,
' then processes each layer. cmdRtn returns the result list view to the normal layout, and
' clicking a listed error recentres and rescales the drawing around it.
Imports Common.DRC_ERRDT_MODULE
Imports Common.Structures_MODULE
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Public Class formDRC
    Inherits System.Windows.Forms.Form

    '_______________________________________________________(2004/10/20 add)
    '_______________________________________________________

    Private Sub ViewProgressBar()

        Dim DRCPgsItem As Integer
        Dim DRCPgsMax As Integer
        Dim errno As Integer

        ' Query 0 returns the per-item maximum and the current value (in errno), and both go
        ' straight into pgs_item; query 1 then writes errno again for the label below.
        Call DataSetLibrary.DataSet.Instance.CppFacade.CppDrcPgs_Get(0, DRCPgsMax, errno)

        pgs_item.Maximum = DRCPgsMax
        pgs_item.Value = errno

        Call DataSetLibrary.DataSet.Instance.CppFacade.CppDrcPgs_Get(1, DRCPgsItem, errno)

        ' When query 0 reported a zero maximum the item label is left unchanged; otherwise it
        ' shows the errno from query 1 over DRCPgsItem.
        If DRCPgsMax <> 0 Then
            lbl_item.Text = CStr(errno) & "/" & CStr(DRCPgsItem)
        End If

        ' The total label only mirrors pgs_total, whose value and maximum are set elsewhere.
        lbl_total.Text = CStr(pgs_total.Value) & "/" & CStr(pgs_total.Maximum)

    End Sub


    '()( 2007.10.18 cad-013.DRCダイアログ開~動作中 無効 )(s)(add)
    ''' <summary>
    ''' DRC実行中はDRCダイアログのボタンを無効にする
    ''' </summary>
    ''' <param name="enabled"></param>
    ''' <remarks></remarks>
    Private Sub Exec_ChangeEnabled(ByVal enabled As Boolean)

        ' _enabled And enabled just follows the argument, while _disabled And enabled is always
        ' False, so controls paired with _disabled stay off whatever is passed.
        Dim _enabled As Boolean = True
        Dim _disabled As Boolean = False

        If enabled = True Then
            ' The Exec button itself stays usable and only swaps its caption between resource 4364
            ' (enabled) and 1828 (locked).
            cmdExec.Text = Common.UpgradeUtility.ResourcesGetString(4364)
        Else
            cmdExec.Text = Common.UpgradeUtility.ResourcesGetString(1828)
        End If

        TabControl1.Enabled = _enabled And enabled          'design
        cmdClose.Enabled = _enabled And enabled
        cmdGet.Enabled = _enabled And enabled
        cmdPut.Enabled = _enabled And enabled
        cmdResult.Enabled = _enabled And enabled
        cmdReport.Enabled = _enabled And enabled
        cmdSave.Enabled = _enabled And enabled
        btnAllCheck.Enabled = _enabled And enabled
        btnAllUnCheck.Enabled = _enabled And enabled
        cmdErrDel.Enabled = _enabled And enabled

        ' Type 1 lets all six layer controls follow the argument, type 2 keeps cmdSync and
        ' chk_svia off, and type 3 keeps all six off; any other value leaves them as they are.
        Select Case BDRCType
            Case 1
                cmdAdd.Enabled = _enabled And enabled               'レイヤー
                cmdDel.Enabled = _enabled And enabled
                cmdUp.Enabled = _enabled And enabled
                cmdDown.Enabled = _enabled And enabled
                cmdSync.Enabled = _enabled And enabled
                chk_svia.Enabled = _enabled And enabled

            Case 2
                cmdAdd.Enabled = _enabled And enabled               'レイヤー
                cmdDel.Enabled = _enabled And enabled
                cmdUp.Enabled = _enabled And enabled
                cmdDown.Enabled = _enabled And enabled
                cmdSync.Enabled = _disabled And enabled             '未選択からレイヤー（グループ）選択不可
                chk_svia.Enabled = _disabled And enabled            'DRCエラーレイヤー

            Case 3
                cmdAdd.Enabled = _disabled And enabled              '未選択からレイヤー（グループ）選択不可
                cmdDel.Enabled = _disabled And enabled
                cmdUp.Enabled = _disabled And enabled
                cmdDown.Enabled = _disabled And enabled
                cmdSync.Enabled = _disabled And enabled
                chk_svia.Enabled = _disabled And enabled

        End Select

    End Sub
    '()( 2007.10.18 cad-013.DRCダイアログ開~動作中 無効 )(e)(add)

    Private Sub TabControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SizeChanged

        ' Ignore resize events raised while the form is still being built.
        If IsInitializing Then
            Exit Sub
        End If

        ' The scrollbar is shown once the tab control is shorter than it; this handler never hides
        ' it again.
        If TabControl1.Height < GetGDRCVScroll(-1).Height Then
            GetGDRCVScroll(-1).Enabled = True
            GetGDRCVScroll(-1).Visible = True
        End If

        If GetGDRCVScroll(-1).Enabled Then
            ' The maximum counts 18 pixels as one row: a 540-high bar in a 360-high tab with
            ' LargeChange 5 gives (180 / 18) + 5 - 1 = 14, so the reachable values run 0 to 10,
            ' one per hidden row.
            GetGDRCVScroll(-1).Minimum = 0

            'Maximum = (表示できない行数) + (1ページ分) - 1
            GetGDRCVScroll(-1).Maximum = ((GetGDRCVScroll(-1).Height - TabControl1.Height) / 18) + GetGDRCVScroll(-1).LargeChange - 1
        End If

    End Sub

    Private Sub cmdErrDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdErrDel.Click

        Dim [Ctype] As String
        Dim string_Renamed As String
        Dim pointer As Integer
        Dim lay As Integer
        Dim i As Integer

        'レイヤー情報初期化
        Call elayInit()

        '-----------------------------　２点以上の線　-----------------------------*
        For pointer = 0 To prno(1) - 1
            ' A layer is registered only when it is nonzero and elayBgn still holds -1 for it, so
            ' each error layer is set once however many records use it.
            If DRCP(pointer).flg <> 0 Then
                lay = DRCP(pointer).ERR_Renamed
                If lay <> 0 And elayBgn(lay) = -1 Then
                    Call elaySet(lay)
                End If
            End If
        Next pointer
        '-----------------------------　円　-----------------------------*
        For pointer = 0 To prno(2) - 1
            ' Circles count only when flg equals 1, while lines and text accept any nonzero flag.
            If DRC2(pointer).flg = 1 Then
                lay = DRC2(pointer).ERR_Renamed
                If lay <> 0 And elayBgn(lay) = -1 Then
                    Call elaySet(lay)
                End If
            End If
        Next pointer

        '-----------------------------　文字　-----------------------------*
        For pointer = 0 To prno(3) - 1
            ' Each text record carries four flag/layer pairs, checked one by one.
            For i = 0 To 3
                If DRC3(pointer).flg(i) <> 0 Then
                    lay = DRC3(pointer).ErrLay(i)
                    If lay <> 0 And elayBgn(lay) = -1 Then
                        Call elaySet(lay)
                    End If
                End If
            Next i
        Next pointer

        '------------------------------------------------------------------------*

        string_Renamed = ""
        [Ctype] = Common.UpgradeUtility.ResourcesGetString(11002)
        ' Str puts a space before each positive number, so layers 3 and 5 give " 3 5"; only layers
        ' 1 to errcol are listed and processed.
        For lay = 1 To errcol
            If elayBgn(lay) <> -1 Then
                string_Renamed = string_Renamed & Str(lay)
            End If
        Next lay
        If string_Renamed = "" Then
            string_Renamed = Common.UpgradeUtility.ResourcesGetString(11003)
            Call MsgBox(string_Renamed, MsgBoxStyle.Exclamation, [Ctype])
            Exit Sub
        End If

        string_Renamed = Common.UpgradeUtility.ResourcesGetString(11004) & vbCrLf & "(" & string_Renamed & " )" & vbCrLf & Common.UpgradeUtility.ResourcesGetString(11005)

        ' Answering No leaves all error data untouched.
        If MsgBox(string_Renamed, MsgBoxStyle.Question + MsgBoxStyle.YesNo, [Ctype]) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' DREED holds one element during the per-layer calls and is set to Nothing afterwards,
        ' before elayClrSel clears the selection.
        ReDim DREED(0) ' 2015/11/10 ADD

        For lay = 1 To errcol
            If elayBgn(lay) <> -1 Then
                Call elaySel(lay)
                ' Each registered layer is selected first, then passed to TFDT_BDRCERR_set with
                ' DREED and a zero value.
                Call TFDT_BDRCERR_set(DREED, 0.0F, lay)
            End If
        Next lay

        DREED = Nothing ' 2015/11/10  ADD
        Call elayClrSel()

    End Sub

    Private Sub cmdRtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRtn.Click
        lblTitle.Visible = False
        ListRErr.Visible = False
        cmdRtn.Visible = False

        ' Restores the size, position and title kept in frmwidth, frmheight, frmlocx, frmlocy and
        ' frmTitle; frmType 0 marks the normal layout.
        Me.ClientSize = New System.Drawing.Size(frmwidth, frmheight)
        TableLayoutPanel1.Visible = True
        Me.MinimizeBox = True
        Me.MaximizeBox = True
        Me.Location = New Point(frmlocx, frmlocy)
        Me.Text = frmTitle
        frmType = 0
    End Sub

    Private Sub ListRErr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListRErr.Click
        Dim seltext As String
        Dim Err_Pos As XY00
        Dim dx1, dx2, dy1, dy2 As Double
        Dim wrkXT, wrkYT As Double
        Dim dist_view As Double

        ' SelectedIndex is -1 when nothing is selected; otherwise it indexes ErrPosList directly,
        ' so the list order must match ErrPosList.
        seltext = CStr(CType(eventSender, System.Windows.Forms.ListBox).SelectedIndex)
        If CDbl(seltext) = -1 Then Exit Sub

        Err_Pos = ErrPosList(CInt(seltext))

        ' An x2 of 20000 or more marks an entry with no end point, which gets a square 0.2 wide
        ' around (x1, y1).
        If Err_Pos.x2 < 20000 Then
            ' 開始位置<終了位置にする
            If Err_Pos.x1 > Err_Pos.x2 Then
                dx1 = Err_Pos.x2
                dx2 = Err_Pos.x1
            Else
                dx1 = Err_Pos.x1
                dx2 = Err_Pos.x2
            End If
            If Err_Pos.y1 > Err_Pos.y2 Then
                dy1 = Err_Pos.y2
                dy2 = Err_Pos.y1
            Else
                dy1 = Err_Pos.y1
                dy2 = Err_Pos.y2
            End If
        Else
            '始点・終点なし（円,文字）
            dx1 = Err_Pos.x1 - 0.1
            dy1 = Err_Pos.y1 - 0.1
            dx2 = Err_Pos.x1 + 0.1
            dy2 = Err_Pos.y1 + 0.1
        End If

        wrkXT = X_MAX - X_MIN
        wrkYT = Y_MAX - Y_MIN
        If wrkXT > wrkYT Then
            dist_view = wrkXT
        Else
            dist_view = wrkYT
        End If
        ' Each side grows by 5% of the larger drawing extent, so the box widens by 10% in total:
        ' an extent of 200 by 100 gives a 10-unit margin.
        dist_view = dist_view * 0.05 '10% offset

        dx1 = dx1 - dist_view
        dy1 = dy1 - dist_view
        dx2 = dx2 + dist_view
        dy2 = dy2 + dist_view

        ' With that margin, a segment from (30, 40) to (10, 20) becomes x 0 to 40 and y 10 to 50,
        ' centred at (20, 30).
        ViewPoint = New System.Drawing.PointF(CSng((dx1 + dx2) / 2), CSng((dy1 + dy2) / 2))

        ' A box taller than the window's height/width ratio is fitted by height, any other by
        ' width; for the 40 by 40 box above with a Y extent of 100 and a window wider than tall,
        ' BAI = 2.5 / Zooms_Key.
        If ((dy2 - dy1) / (dx2 - dx1)) > (w_height / w_width) Then
            BAI = CSng(((Y_MAX - Y_MIN) / (dy2 - dy1)) / Zooms_Key)
        Else
            BAI = CSng(((X_MAX - X_MIN) / (dx2 - dx1)) / Zooms_Key)

        End If
        ' The view centre and scale are both set before ZOOM_out_prc runs.
        Call ZOOM_out_prc()
    End Sub

End Class
