' Partial form code that switches the active board and rebuilds the view around it, drives the
' phase sidebar, several menu handlers, and the layer-mode display. ChangeBoard sets the active
' file, redraws the panels and then calls MonitorDraw, which refreshes the title, sidebar and
' zoom. In layer mode, _lay_Click first calls LayerItemReset to rebuild LayerDatas, LayerList and
' the LDL lists from the board tables. It then sets each entry's default visibility and calls
' LL_to_LayerMode. That method turns the visible entries into id arrays for CppSetLayerMode and
' into named AfterDraw groups.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

#Region "ビュー表示コントロールされる定数"
#End Region

#Region "パブリックメソッド"

    ''' <summary>
    ''' Makes bf the active board and rebuilds the whole view for it. The mini window is closed and
    ''' unloaded first, before the active file changes. Nothing is redrawn while IsCLDInitializing
    ''' is set.
    ''' </summary>
    Public Sub ChangeBoard(ByVal bf As DataSetLibrary.FilePackage.BaseFile) 'Address:8F32
        'miniは遅延ロードされているので、この場で.Closeしないと問題発生.
        mini.Close() : DD_Module1.UNLOAD_MINI_FORM(99)

        DataSetLibrary.DataSet.Instance.FileManager.Active = bf

        ' The active file is already switched at this point, so a caller that returns here during
        ' initialization must redraw later itself.
        If IsCLDInitializing Then Return

        SetGraphicsPanel()
        DispNet(1)
        DispVGPin(1)
        DispNCPin(1)
        DispPSPin(1)

        ' Clears AfterDraw item 1 so overlays from the previous board are not drawn over the new
        ' one.
        work_dw.Disp.AfterDraw.ItemDelete(1)

        MapAll()
        PickAll()

        MonitorDraw()

        ' Puts the scrollbar back on the top phase chosen while MonitorDraw rebuilt the sidebar.
        vs1.Value = TOP_SOU_NO

        ' The mini window is only used when zoomed in (BAI above 1) and the config enables it. If
        ' it is already showing, re-enabling its timer keeps it in step instead of opening it
        ' again.
        If BAI > 1 And SubFileLyoutModule.Config().SysVal().DispMiniWindow Then
            If mini_win_ON(MENU_PROP) = ShowStatus.Hide Then
                WindowShow(mini, Me)    'ミニウィンドウ表示
            Else
                mini.Timer1.Enabled = True  'miniの状態を保つ
            End If
        End If

        ' Setting RP_SourceReDraw before RefreshPicture forces the source image to be rebuilt
        ' rather than reusing the cached picture.
        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(0, True)

        work_dw.Focus()

    End Sub

    ''' <summary>
    ''' Refreshes board extents, title and sidebar, then re-zooms around the board centre
    ''' ((MX1+MX2)/2, (MY1+MY2)/2).
    ''' </summary>
    Public Sub MonitorDraw()
        work_dw.Disp.AfterDraw.ItemDelete(1)

        DataSetLibrary.DataSet.ActiveBaseFile().SetBoadMinMax()  '最大最小の意味ないよな~.
        SetTitle(B_FILE_NAME)

        Reset_SideBar()
        ReDraw_SideBar()

        ' BAI is changed before the zoom call. For example BAI=4 becomes 2 before ZOOM_out_prc
        ' runs, while BAI=1 or 0.5 is doubled before ZOOM_in_prc runs.
        If BAI > 1 Then
            BAI = BAI / 2
            ViewPoint = New PointF((MX1 + MX2) / 2, (MY1 + MY2) / 2)
            ZOOM_out_prc()
        ElseIf BAI <= 1 Then
            BAI = BAI * 2
            ViewPoint = New PointF((MX1 + MX2) / 2, (MY1 + MY2) / 2)
            ZOOM_in_prc()
        End If
        ' Scroll limits are recalculated last, after the zoom has changed BAI and ViewPoint.
        SCR_MAX_MIN_SET2()
    End Sub

    ''' <summary>
    ''' Resets every sidebar phase button, indices 0 to yoko_sw_maxno, to unchecked black on silver,
    ''' ready for ReDraw_SideBar to mark the active one.
    ''' </summary>
    Private Sub Reset_SideBar()
        Dim i As Integer
        For i = 0 To yoko_sw_maxno
            sou(i).Checked = False
            sou(i).ForeColor = Color.Black
            sou(i).BackColor = Color.Silver
        Next
    End Sub

    ''' <summary>
    ''' Fits the phase buttons to the number of phases and highlights the button of the active
    ''' phase, if it is scrolled into view.
    ''' </summary>
    Private Sub ReDraw_SideBar()
        Dim s_no As Integer
        Dim i As Integer
        '---------------------ｵｰﾄｽｸﾛｰﾙ部分---------------------------

        If SOU_NO_MAX < yoko_sw_maxno + 1 Then  '相総数<表示相数
            ' Hides the surplus buttons from the top down. For example, with yoko_sw_maxno=9 (10
            ' buttons) and SOU_NO_MAX=6 (7 phases), i runs from 10 to 8 and hides buttons 9, 8 and
            ' 7.
            For i = yoko_sw_maxno + 1 To SOU_NO_MAX + 1 Step -1
                L_COL(i - 1).Visible = False
                F_COL(i - 1).Visible = False
                sou(i - 1).Text = ""
            Next i
            vs1.Visible = False
        Else
            vs1.Visible = True
            If ACT_SOU_NO = 0 Then
                TOP_SOU_SET()
            End If
            ' A WinForms scrollbar can only reach Maximum-LargeChange+1. With this maximum the top
            ' phase can reach SOU_NO_MAX-yoko_sw_maxno: for SOU_NO_MAX=20, yoko_sw_maxno=9 and
            ' LargeChange=1, Maximum is 11 and top 11 shows phases 11 to 20.
            vs1.Maximum = SOU_NO_MAX - yoko_sw_maxno + vs1.LargeChange - 1
            vs1.Value = TOP_SOU_NO
            ' vs1_Change is called directly, so the button captions follow the new Value.
            vs1_Change(vs1.Value)
        End If

        ' Only the first phase whose SOU_NO_TOU equals ACT_SOU_NO is considered. It is highlighted
        ' only if its offset from TOP_SOU_NO falls within the visible buttons.
        For s_no = 0 To SOU_NO_MAX
            If SOU_NO_TOU(s_no) = ACT_SOU_NO Then
                Dim idx = s_no - TOP_SOU_NO
                If CaseUtility.Range(idx, 0, yoko_sw_maxno) Then
                    sou(idx).Checked = True
                    sou(idx).ForeColor = Color.Red
                    sou(idx).BackColor = Color.LemonChiffon
                End If
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "ビューメニュー選択での処理"
    Public Sub orderView()
        Exit Sub
    End Sub
#End Region

#Region " 基本メニューバー ｢グリッド・参照｝サブルーチン"

    Public Sub GridSelView() 'Address:7094
        ' Array.IndexOf gives -1 when REF_SIZE is not one of the RefSize entries.
        sldRef.Value = Array.IndexOf(RefSize, REF_SIZE)
        ' Bit 1 of REF_TYPE drives the top reference check box and bit 2 the bottom one;
        ' LL_to_LayerMode sets and clears these same bits for band entries.
        BH_T.Checked = IIf(REF_TYPE And 1, True, False)
        BH_B.Checked = IIf(REF_TYPE And 2, True, False)
    End Sub
#End Region

    Public Sub Zahyo_Update(ByVal X As Double, ByVal Y As Double)
        ' Update repaints the status strip at once, so the coordinate text changes during mouse
        ' tracking without waiting for the message loop.
        Me.zahyo_xy.Text = StringUtility.GDS(X) & " : " & StringUtility.GDS(Y)
        StatusStrip1.Update()
    End Sub
    ''' <summary>
    ''' Returns one of two fixed factors, chosen by whether the decimal menu item is checked.
    ''' </summary>
    Public Function BORDER_MAGNIFICATION() As Integer
        If DecimalToolStripMenuItem.Checked Then
            Return 4194304
        Else
            Return 512
        End If
    End Function


    '================================================================================
    '機能      : マスクパターンｻﾌﾞﾒﾆｭｰ表示・非表示ｸﾘｯｸ時の処理
    '返り値    : なし
    '機能説明  : マスクパターンｻﾌﾞﾒﾆｭｰ表示・非表示ｸﾘｯｸ時の処理を行う
    '================================================================================
    Private Sub _a5_mask_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a5_mask_view.Click
        Mask_View = Not Mask_View
    End Sub


    '================================================================================
    '機能      : マスクパターン編集開始切替えｻﾌﾞﾒﾆｭｰ表示クリック時の処理
    '返り値    : なし
    '機能説明  : マスクパターン編集開始切替えｻﾌﾞﾒﾆｭｰ表示クリック時の処理を行う
    '================================================================================
    Private Sub _a5_mask_change_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a5_mask_change.Click
        Mask_Draw = Not Mask_Draw
    End Sub


    '================================================================================
    '機能      : マスクパターン編集開始ｻﾌﾞﾒﾆｭｰ表示クリック時の処理
    '返り値    : なし
    '機能説明  : マスクパターン編集開始ｻﾌﾞﾒﾆｭｰ表示クリック時の処理を行う
    '================================================================================
    Private Sub _a5_mask_in_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a5_mask_in.Click
        ' Switches input to mask drawing: sets the menu code and line switch, zeroes BB, and
        ' stores white as an ARGB integer in BCOL(1).
        MENU_code = 47
        MLINE_SW = 1
        BB = 0.0#
        BCOL(1) = Color.White.ToArgb()
    End Sub


    '================================================================================
    '機能      : マスクパターンクリアｻﾌﾞﾒﾆｭｰ表示クリック時の処理
    '返り値    : なし
    '機能説明  : マスクパターンクリアｻﾌﾞﾒﾆｭｰ表示クリック時の処理を行う
    '================================================================================
    Private Sub _a5_mask_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a5_mask_clear.Click
        Mask_Data.Clear()
    End Sub

#Region " 基本メニューバー ｢ホール表示｝サブルーチン"

    Private Sub _a1_HoleView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a1_HoleView.Click

        WindowShow(HoleView, Me) 'ホール表示ウィンドウ
    End Sub

#End Region

    ''' <summary>
    ''' One handler for the three view modes: list (Junction 1), normal (Junction 0) and layer
    ''' (Junction 2). Clicking the mode that is already checked does nothing, so the layer list is
    ''' not rebuilt without need.
    ''' </summary>
    Private Sub _lay_Click(sender As Object, e As EventArgs) Handles _lay_list.Click, _lay_normal.Click, _lay_lay.Click
        If CType(sender, ToolStripMenuItem).Checked = True Then Exit Sub
        Dim LD As DataSetLibrary.FilePackage.LayerListData
        Dim i As Integer
        Dim HD As DataSetLibrary.FilePackage.HoleData
        Select Case CType(sender, ToolStripMenuItem).Name
            Case "_lay_list"
                _lay_list.Checked = True : _lay_normal.Checked = False : _lay_lay.Checked = False
                Viewer_Datas.Junction = 1
                yoko.Visible = True : ViewLayerPanel.Visible = False
                ' The list and normal modes run the junction command, then clear any layer mode
                ' held on the C++ side, so the full board is drawn again.
                cmdJunction_Click(cmdJunction, New System.EventArgs())
                DataSetLibrary.DataSet.Instance().CppFacade.CppClearLayerMode()
            Case "_lay_normal"
                _lay_list.Checked = False : _lay_normal.Checked = True : _lay_lay.Checked = False
                Viewer_Datas.Junction = 0
                yoko.Visible = True : ViewLayerPanel.Visible = False
                cmdJunction_Click(cmdJunction, New System.EventArgs())
                DataSetLibrary.DataSet.Instance().CppFacade.CppClearLayerMode()
            Case "_lay_lay"
                _lay_list.Checked = False : _lay_normal.Checked = False : _lay_lay.Checked = True
                ' The layer list is rebuilt before the defaults below are set, so hole and layer
                ' entries added or removed by LayerItemReset get a visibility too.
                LayerItemReset()
                Viewer_Datas.Junction = 2
                yoko.Visible = False : ViewLayerPanel.Visible = True
                '※CLD座標変換型レイヤーデータセット
                For i = 0 To LayerDatas.Count - 1
                    LD = LayerDatas.Item(i)
                    Select Case LD.Type
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_LAYER
                            ' A layer starts visible when its KASI is 0, the same flag that
                            ' LL_to_LayerMode sets to 0 for shown layers and to 1 for all others.
                            If TF_IX(CType(LD, DataSetLibrary.FilePackage.LayerData).LayerNo).KASI = 0 Then
                                LayerDatas.Item(i).SetView(1)
                            Else
                                LayerDatas.Item(i).SetView(0)
                            End If
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_HOLE
                            HD = LD
                            ' Holes with T_HOLE 0 follow DPinFlg; all other holes start visible.
                            ' Connection, check and surface entries start hidden, and band entries
                            ' keep their current setting.
                            If HD.T_HOLE = 0 Then
                                LayerDatas.Item(i).SetView(DPinFlg)
                            Else
                                LayerDatas.Item(i).SetView(1)
                            End If
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_LDLCD
                            LayerDatas.Item(i).SetView(0)
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_MCD
                            LayerDatas.Item(i).SetView(0)
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_BAND
                        Case DataSetLibrary.FilePackage.LayerListData.TYPE_SURF
                            LayerDatas.Item(i).SetView(0)
                    End Select
                Next
                LL_to_LayerMode()
        End Select
        ' Runs for all three modes: relays out the panels swapped above and starts Timer4.
        Call Resizing(True)
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the current LayerList order and visibility to the C++ side and rebuilds the named
    ''' overlay groups. The three groups are deleted by name first, so repeated calls do not stack
    ''' copies.
    ''' </summary>
    Public Sub LL_to_LayerMode()
        work_dw.Disp.AfterDraw.DelItem("LayerMode")
        work_dw.Disp.AfterDraw.DelItem("AfterMode")
        work_dw.Disp.AfterDraw.DelItem("AfterSMode")
        DataSetLibrary.DataSet.Instance.CppFacade.CppClearLayerMode()
        Dim DICA As New List(Of Integer)
        Dim DICV As New List(Of Integer)
        DICA.Add(0)
        DICV.Add(0)
        Dim ii As Integer
        '※(HOLEも対象だと思う.)
        For ii = 1 To 255
            ' Marks layers 1 to 255 as hidden (KASI 1). The loop below sets KASI back to 0 only
            ' for visible layer entries.
            DataSetLibrary.DataSet.ActiveBoardFile().TFIX.SetKASI(ii, 1)
        Next
        '構造体からレイヤーモード表示するデータを抽出
        Dim i As Integer = 0
        Dim LD As DataSetLibrary.FilePackage.LayerListData, ik As Integer
        Dim HD As DataSetLibrary.FilePackage.HoleData
        Dim LNO As Integer, F, T As Integer
        For i = 0 To LayerList.Items.Count - 1
            ' The first subitem of each row holds the entry's index in LayerDatas, as written by
            ' LayerItemReset. Rows are walked in list order, so the ids follow the display order.
            LD = LayerDatas.Item(CInt(LayerList.Items.Item(i).SubItems(0).Text))
            Select Case LD.Type
                Case DataSetLibrary.FilePackage.LayerListData.TYPE_LAYER
                    If LD.View = True Then
                        DICA.Add(CType(LD, DataSetLibrary.FilePackage.LayerData).LayerNo)
                        DataSetLibrary.DataSet.ActiveBoardFile().TFIX.SetKASI(CType(LD, DataSetLibrary.FilePackage.LayerData).LayerNo, 0)
                    End If
                    ' DICV collects every entry in list order; DICA only those marked View.
                    DICV.Add(CType(LD, DataSetLibrary.FilePackage.LayerData).LayerNo)
                Case DataSetLibrary.FilePackage.LayerListData.Type_Hole
                    HD = LD
                    LNO = &H1100000
                    ' A hole id packs the from-hole into bits 8 and up and the to-hole into the
                    ' low bits, over &H1100000. For example F_HOLE=1 and T_HOLE=4 give &H1100104;
                    ' when both are 0 the id is &H110 instead.
                    F = CInt(HD.F_HOLE) << 8
                    T = HD.T_HOLE
                    ik = LNO Or F Or T
                    If (F = 0 And T = 0) Then
                        ik = &H110
                    End If
                    If LD.View Then
                        DICA.Add(ik)
                    End If
                    DICV.Add(ik)
                Case DataSetLibrary.FilePackage.LayerListData.TYPE_LDLCD
                    If LD.View Then
                        Dim Collection2 As New List(Of Common.RP0_TBL_MODULE.RP0_TBL)
                        Dim itm As DataSetLibrary.FilePackage.ItemData
                        ' Only the first rectangle (rctb(0)) of each visible item is drawn, in the
                        ' "LayerMode" group.
                        For Each itm In DirectCast(LD, DataSetLibrary.FilePackage.LDLConnectData).Items
                            If itm.View <> True Then Continue For
                            Collection2.Add(itm.rctb(0))
                        Next
                        work_dw.Disp.AfterDraw.AddBlock("LayerMode", Collection2.Count, 10, 0, -1, Collection2.ToArray, 0, 0, 0, 0)
                    End If
                Case DataSetLibrary.FilePackage.LayerListData.TYPE_MCD
                    If LD.View Then
                        Dim Collection2 As New List(Of Common.RP0_TBL_MODULE.RP0_TBL)
                        Dim itm As DataSetLibrary.FilePackage.ItemData
                        For Each itm In DirectCast(LD, DataSetLibrary.FilePackage.CheckData).Items
                            If itm.View <> True Then Continue For
                            Collection2.Add(itm.rctb(0))
                        Next
                        work_dw.Disp.AfterDraw.AddBlockOC("AfterMode", Collection2.Count, 10, 0, -1, Collection2.ToArray, LD.Color, 0, 0)
                    End If
                Case DataSetLibrary.FilePackage.LayerListData.TYPE_BAND
                    If LD.View Then
                        ' Band entries set or clear their BT bits in REF_TYPE instead of adding
                        ' ids. For example, BT=2 clears with a mask of &HFFFD.
                        REF_TYPE = REF_TYPE Or CType(LD, DataSetLibrary.FilePackage.RefData).BT
                    Else
                        REF_TYPE = REF_TYPE And (&HFFFF - CType(LD, DataSetLibrary.FilePackage.RefData).BT)
                    End If
                Case DataSetLibrary.FilePackage.LayerListData.TYPE_SURF
                    If LD.View Then
                        ' Each polygon of a visible surface becomes its own filled surface in the
                        ' "AfterSMode" group, in the entry's colour.
                        For Each pts() As PointF In DirectCast(LD, DataSetLibrary.FilePackage.SurfData).pts
                            work_dw.Disp.AfterDraw.AddSurface("AfterSMode", pts, LD.Color)
                        Next
                    End If
            End Select
        Next
        ' DICA is reversed so the last visible row comes first and the leading 0 ends up last. For
        ' example, visible layers 3 and 5 in list order give [0,3,5], then [5,3,0], then
        ' [5,3,0,-1]; DICV is not reversed.
        DICA.Reverse()
        DICA.Add(-1)
        DICV.Add(-1)
        DataSetLibrary.DataSet.Instance.CppFacade.CppSetLayerMode(DICA.ToArray, DICV.ToArray)
    End Sub

    ''' <summary>
    ''' Rebuilds LayerDatas from the board tables. It keeps the existing entries whose hole or layer
    ''' still exists, drops those that do not and appends new ones. It then refills LayerList, the
    ''' LDL lists and the combo box.
    ''' </summary>
    Public Sub LayerItemReset()
        Dim ii As New List(Of Integer)
        Dim LDL As DataSetLibrary.FilePackage.LDL_List, i, j As Integer, itm As Integer
        '-------------------------------------------------
        '※ホールデータのアップデート
        HOLE_DATA_TBL_SET(1, 0)

        Dim NoHads As Boolean
        Dim ap As Integer

        Dim HD As DataSetLibrary.FilePackage.HoleData
        Dim HS As Common.HoleSet_REC_MODULE.HoleSet
        Dim CHD As DataSetLibrary.FilePackage.HoleData
        Dim k As Integer
        '--------
        For i = LayerDatas.Count - 1 To 0 Step -1
            If LayerDatas.Item(i).Type = DataSetLibrary.FilePackage.LayerListData.Type_Hole Then
                HD = LayerDatas.Item(i)
                For j = 1 To HoleSetTbl(0).DCD
                    HS = HoleSetTbl(j)
                    If HD.F_HOLE = HS.ft(0) And HD.T_HOLE = HS.ft(1) Then
                        Exit For
                    End If
                Next
                If j = HoleSetTbl(0).DCD + 1 Then
                    LayerDatas.RemoveAt(i)
                End If
            End If
        Next
        '--------
        Dim AP_HSL As New List(Of String)
        For j = 1 To HoleSetTbl(0).DCD
            HS = HoleSetTbl(j)
            ' Key strings such as "1-4" skip from/to pairs that HoleSetTbl repeats. A new hole
            ' entry is added only when the scan ends with i equal to Count, meaning no existing
            ' entry matched.
            If AP_HSL.Contains(HS.ft(0) & "-" & HS.ft(1)) Then Continue For
            AP_HSL.Add(HS.ft(0) & "-" & HS.ft(1))
            For i = 0 To LayerDatas.Count - 1
                If LayerDatas.Item(i).Type = DataSetLibrary.FilePackage.LayerListData.Type_Hole Then
                    CHD = LayerDatas.Item(i)
                    If CHD.F_HOLE = HS.ft(0) And CHD.T_HOLE = HS.ft(1) Then
                        Exit For
                    End If
                End If
            Next
            If i = LayerDatas.Count Then
                LayerDatas.Add(New DataSetLibrary.FilePackage.HoleData("Hole " & HS.ft(0) & "-" & HS.ft(1), HS.ft(0), HS.ft(1)))
            End If
        Next
        '--------
        Dim TGL As Common.TFIndex
        ' Candidates are the TF_IX slots 1 to 299 that have flg 1, LNO below 255 and a non-empty
        ' range (SP different from EP).
        For i = 1 To 299
            TGL = TF_IX(i)
            If (TGL.flg <> 1) Or (TF_IX(i).LNO >= 255) Then Continue For
            If TF_IX(i).SP = TF_IX(i).EP Then Continue For
            ii.Add(i)
        Next i
        For i = 270 To 271
            Dim TG As Common.TFDATA_MODULE.TFDATA
            Dim TF2 As Common.TFDATA_MODULE.TFDATA
            ap = CInt(TF_IX(i).SP)
            ' Walks the TF_DT chain of slots 270 and 271. An IID 9 record jumps to the position in
            ' R(0) without the usual increment. Other records point through R(7) to a BF_IX range,
            ' using pair 0 when IID is 11 and pair 1 otherwise, and add the layer of each flagged
            ' BTF_DT record up to 255.
            Do While (ap <= TF_IX(i).EP)
                TG = TF_DT(ap)
                If TG.flg Then
                    TG = TF_DT(ap)
                    If TG.IID = 9 Then
                        TF2 = TF_DT(ap)
                        ap = CInt(TF2.R(0))
                        Continue Do
                    Else
                        TF2 = TF_DT(ap)
                        BFIX = BF_IX(CInt(TF2.R(7)))
                        k = IIf(TF2.IID = 11, 0, 1)
                        For j = CInt(BFIX.SP(k)) To CInt(BFIX.EP(k) - 1)
                            BTFDT = BTF_DT(j)
                            If (BTFDT.flg <> 0) AndAlso (BTFDT.L <= 255) Then
                                If Not ii.Contains(BTFDT.L) Then
                                    ii.Add(BTFDT.L)
                                End If
                            End If
                        Next j
                    End If
                End If
                ap = ap + 1
            Loop
        Next i
        Dim TF As Common.TFDATA_MODULE.TFDATA

        ' Slot 273 is walked the same way, but here only records with typ 1 add their L value.
        ap = CInt(TF_IX(273).SP)
        Do While (ap <= TF_IX(273).EP)
            TF = TF_DT(ap)
            If TF.flg Then
                TF = TF_DT(ap)
                If TF.IID = 9 Then
                    TF = TF_DT(ap)
                    ap = CInt(TF.R(0))
                    Continue Do
                Else
                    TF = TF_DT(ap)
                    If TF.typ = 1 Then
                        If Not (ii.Contains(CInt(TF_DT(ap).L))) Then
                            ii.Add(CInt(TF_DT(ap).L))
                        End If
                    End If
                End If
            End If
            ap = ap + 1
        Loop

        ii.Sort()

        For i = LayerDatas.Count - 1 To 0 Step -1
            If LayerDatas(i).Type = DataSetLibrary.FilePackage.LayerListData.TYPE_LAYER Then
                ' List.Remove removes the number and returns True when it was present. Layer
                ' entries whose number is gone are deleted, and ii is left holding only numbers
                ' that have no entry yet, which are appended below.
                NoHads = ii.Remove(CType(LayerDatas(i), DataSetLibrary.FilePackage.LayerData).LayerNo)
                If NoHads = False Then
                    LayerDatas.RemoveAt(i)
                End If
            End If
        Next

        For Each itm In ii
            ' New layer entries take their name from the layer attribute, their number from LNO
            ' and their colour from the OLE value L_COL.
            LayerDatas.Add(New DataSetLibrary.FilePackage.LayerData(DataSetLibrary.DataSet.Instance.Atr.LayerName(TF_IX(itm).L_ZOK), TF_IX(itm).LNO, ColorTranslator.FromOle(BoadFileModule.TF_IX(itm).L_COL)))
        Next
        '-------------------------
        LayerList.Items.Clear()
        For i = 0 To LayerDatas.Count - 1
            If _lay_lay.Checked Then
                LayerDatas.Item(i).SetView(LayerDatas.Item(i).View)
            End If
            If LayerDatas.Item(i).Name = "PinName" Then
                LayerDatas.Item(i).Name = "PinName/Size"
            End If
            ' The first column holds Items.Count before the add, which equals i. That makes it the
            ' LayerDatas index that LL_to_LayerMode reads back.
            LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {LayerList.Items.Count, 0, "Color"}))
        Next
        '-------------------------
        LDLDatas.Clear()
        ' Vlay(0).LayOn(0) holds the number of presets. Each preset lists, as LayerDatas indices,
        ' the layers whose LayOn flag is not 1, followed by every non-layer entry.
        For i = 1 To Vlay(0).LayOn(0)
            LDL = New DataSetLibrary.FilePackage.LDL_List(Vlay(i).Pname)
            For j = 1 To 255
                If Vlay(i).LayOn(j) = 1 Then Continue For
                For itm = 0 To LayerDatas.Count - 1
                    If LayerDatas(itm).Type = DataSetLibrary.FilePackage.LayerListData.TYPE_LAYER Then
                        If CType(LayerDatas(itm), DataSetLibrary.FilePackage.LayerData).LayerNo = j Then
                            LDL.Add(itm) : Exit For
                        End If
                    End If
                Next
            Next
            For j = 0 To LayerDatas.Count - 1
                If LayerDatas(j).Type <> DataSetLibrary.FilePackage.LayerListData.TYPE_LAYER Then LDL.Add(j)
            Next
            LDLDatas.Add(LDL)
        Next
        cmb_ldllist.Items.Clear()
        For i = 0 To LDLDatas.Count - 1
            cmb_ldllist.Items.Add(LDLDatas(i).Name)
        Next
        ' The first preset is selected only when at least one exists; an empty combo box keeps no
        ' selection.
        If cmb_ldllist.Items.Count > 0 Then
            cmb_ldllist.SelectedIndex = 0
        End If
    End Sub

    Private Sub ListView1_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LayerList.ColumnWidthChanging
        ' Column widths are fixed: every resize is cancelled and the current width is kept.
        e.NewWidth = LayerList.Columns.Item(e.ColumnIndex).Width
        e.Cancel = True
    End Sub
End Class
