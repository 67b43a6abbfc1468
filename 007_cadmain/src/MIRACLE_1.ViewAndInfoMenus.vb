' Handles the main form's view-menu and info-menu clicks. a2_Click picks a branch by the clicked
' item's index to zoom, redraw, mirror the board, register the default drawing range or toggle
' toolbars. a3_Click picks a branch to open net views, run net-building commands, search parts or
' open report windows. Most branches follow one order: set MENU_code, refresh the caption with
' MENU_NAME_DISP, then show a message or open a sub-window with WindowShow. Shared state such as
' MENU_code, ZOOM_IN_SW, DRAG_FF_SW and Blink_SW is set before each window is shown.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

#Region "MENU_CODE"

#End Region
    ' ===============新規セパレート作成

    Private Sub a19_Click(ByRef Index As Short)
        Cursor.Current = Cursors.WaitCursor
        MENU_NAME_DISP()
        ' The stored value is offset by 8, so Index 0 stores 8 and Index 2 stores 10. It must be
        ' written before Print_Proc is shown.
        wx(MENU_VIEW3_2) = 8 + Index
        WindowShow(My.Forms.Print_Proc, Nothing)
    End Sub

    Public Sub a2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a2.Click

        Dim Index As Short = a2.GetIndex(eventSender)

        ' Indices with no matching Case fall through and do nothing.
        Select Case Index
            Case 0 ' 倍率戻し
                ' Zoom-out and zoom-in both set ViewPoint to the same fixed point before zooming.
                ' Each then forces a full refresh of work_dw.
                Dim VP As New PointF(99999.0!, 99999.0!)
                FileLyoutModule.ViewPoint = VP
                Call ZOOM_out_prc()
                My.Forms.work_dw.RefreshPicture(0, True)

            Case 1 ' 拡大
                Dim VP As New PointF(99999.0!, 99999.0!)
                FileLyoutModule.ViewPoint = VP
                Call ZOOM_in_prc()
                My.Forms.work_dw.RefreshPicture(0, True)

            Case 2 ' 倍率変更
                ' Menu state is saved and window mode is backed out only when entering mode 63
                ' from another mode. Repeated clicks therefore do not overwrite the state saved on
                ' the first entry.
                If MENU_code <> 63 Then
                    SAVE_MENU_STATE()
                    Call WIN_MODE_BACK(0)
                End If
                MENU_code = 63
                Call MENU_NAME_DISP()
                Call SetMousePointer(WCursor)
                ZOOM_IN_SW = 1
                DRAG_FF_SW = 0
                Call MSG_DISP(8)
            Case 3 ''全描画
                ' The lock flag is raised only for the duration of the full redraw call and
                ' cleared right after.
                REDRAW_LOCK_SW = 1
                Call DISP_TF_DT_CALL(3, 0)
                REDRAW_LOCK_SW = 0

            Case 4
                ' Cycles haba_sw through 0, 1, 2 and back to 0. The menu check mark is on for 1
                ' and 2 and off for 0, so two of every three clicks leave it checked.
                haba_sw = haba_sw + 1
                If haba_sw = 3 Then haba_sw = 0
                If haba_sw >= 1 Then
                    a2.Item(4).Checked = True
                Else : a2.Item(4).Checked = False
                End If
                Call REDRAW_WIN()
                Call DCODE_HABA_SET()

            Case 5 ' ウインドウズサイズに合わせる
                ' Centres the view on the midpoint of the drawing extents. For example, X_MIN 0
                ' and X_MAX 100 give a centre X of 50. Scale 0.5 is then set before zooming out.
                Dim VP As New PointF((FileLyoutModule.X_MAX + FileLyoutModule.X_MIN) / 2, _
                                     (FileLyoutModule.Y_MAX + FileLyoutModule.Y_MIN) / 2)
                FileLyoutModule.ViewPoint = VP
                FileLyoutModule.BAI = 0.5
                Call ZOOM_out_prc()
                Viewer_Datas.skip_sw = 1
                Viewer_Datas.skip_sw = 0

            Case 6
                ' When USE_CORTANA is 0, only the frm_3D window opens and the menu mode is left
                ' untouched. Otherwise the form enters mode 86 with D3_mode reset to 0.
                If SubFileLyoutModule.Config().SysVal().USE_CORTANA = 0 Then
                    WindowShow(My.Forms.frm_3D, Me)
                    Exit Sub
                End If
                Call SAVE_MENU_STATE()
                Call WIN_MODE_BACK(0)
                MENU_code = 86
                D3_mode = 0
                Call MENU_NAME_DISP()
                ZOOM_IN_SW = 1
                DRAG_FF_SW = 0
                Call MSG_DISP(8)
            Case 7
                MENU_code = 190
                Call MENU_NAME_DISP()
                WindowShow(My.Forms.frmDifBMP, Nothing)

            Case 10 ' ここが⑩デフォルト描画範囲の登録

                    ' Takes MX1..MY2 as the new default range. SYS_PARA(1) becomes its width, so
                    ' MX1 10 and MX2 110 give 100. The zoom text and BAI go back to 1.
                    X_MIN = MX1
                    Y_MIN = MY1
                    X_MAX = MX2
                    Y_MAX = MY2
                    SYS_PARA(1) = X_MAX - X_MIN
                    bai_txt.Text = " 1"
                    BAI = 1.0!

                    Dim i As Short
                    ' Scans TF_IX entries 1 to 255 and stops at the first one with flg = 1.
                    ' SetMINMAX does not use the index, so it is applied to the active board's
                    ' Tfix at most once. It is skipped entirely if no entry is flagged.
                    For i = 1 To 255
                        If TF_IX(i).flg = 1 Then
                            DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)
                            Exit For
                        End If
                    Next

                    ' After the range changes, the display block is reset, the pick state is
                    ' reinitialised, and MapAll is called.
                    Call CDISP_BLOCK(0, 0, 0, 0, 0)
                    Dim ret As Integer
                    ret = DataSetLibrary.DataSet.Instance().CppFacade.CppPickInitialize()

                    MapAll()

            Case 11

                ' Does nothing if the window in slot 40 is already shown in mode 2. Otherwise it
                ' switches Blink_SW to 2, clears the selection and opens frmBrink. a3 case 32 uses
                ' the same window with Blink_SW 1.
                If mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Show And Blink_SW = 2 Then
                    Exit Sub
                Else
                    Blink_SW = 2
                    Call SELECT_DATA_clear(1)
                    DISP_SEL_INIT()
                    WindowShow(My.Forms.frmBrink, Me)
                    Exit Sub
                End If

                ' 前後反転用左右・上下反転ツールバーボタン処理
            Case 16
                Call SetMousePointer(Cursors.WaitCursor)
                ' BRD_Mrr = 0 means mirroring is off. The menu, toolbar and label are updated only
                ' if BRD_Mirror(1, 0, 1) returns 0. When PayViewer is 0, TF_IX(290).KGX is also
                ' pushed into the board's KGXY.
                If BRD_Mrr = 0 Then
                    Dim KGXY As Single
                    If BRD_Mirror(1, 0, 1) = 0 Then
                        a2.Item(16).Checked = True
                        a1.Item(9).Enabled = False
                        My.Forms.work_dw.SSCBtm.Visible = True
                        a1.Item(MENU_VIEW3_2).Enabled = False
                        FRDisp.Text = UpgradeUtility.ResourcesGetString(9551)
                        If PayViewer = 0 Then
                            With TF_IX(290)
                                KGXY = .KGX
                                DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetKGXY(0, KGXY, 0)
                            End With
                        End If
                    End If
                Else
                    ' Turning the mirror off restores the menu items, hides SSCBtm, sets the
                    ' normal label and reinitialises KGXY.
                    BRD_Mirror(0, 0, 1)
                    a2.Item(16).Checked = False
                    a1.Item(9).Enabled = True
                    My.Forms.work_dw.SSCBtm.Visible = False
                    a1.Item(MENU_VIEW3_2).Enabled = True
                    FRDisp.Text = UpgradeUtility.ResourcesGetString(9550)
                    DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).InitializeKGXY()
                End If
                SetMousePointer(Cursors.Arrow)
                SetTitle(B_FILE_NAME)
                ' Both directions end by retitling and forcing a source redraw, so the flipped or
                ' restored board is repainted.
                My.Forms.work_dw.RP_SourceReDraw = True
                My.Forms.work_dw.RefreshPicture(0, True)

            Case MENU_SEPA4, 50
                ' Flips the item's check mark, and the matching bars' visibility follows it.
                ' Resetting M_Width and starting Timer4 hands the remaining work to the timer
                ' rather than the click.
                a2.Item(Index).Checked = Not a2.Item(Index).Checked

                Select Case Index
                    Case MENU_SEPA4
                        tbrButton.Visible = a2.Item(Index).Checked
                        ue.Visible = a2.Item(Index).Checked
                        GRDframe.Visible = a2.Item(Index).Checked
                    Case 40
                        yoko.Visible = a2.Item(Index).Checked
                    Case 50
                        sita.Visible = a2.Item(Index).Checked
                End Select
                M_Width = 0
                Timer4.Enabled = True
        End Select
    End Sub

    Public Sub a3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a3.Click
        Dim Index As Short = a3.GetIndex(eventSender)
        ' Any runtime error jumps to the label at the end, so the sub just returns.
        On Error GoTo ERR_PART_MOVE_MOD
        Select Case Index
            Case 0 'ネットビュー
                Dim net_stu As Integer = 0           'ネット有無フラグ
                Dim i As Short
                ' Net view opens only if some DC_TBL entry from 1 to DC_TBL(0).cd has R(0) > 0.
                ' Otherwise a message box is shown and nothing changes.
                For i = 1 To BoadFileModule.DC_TBL(0).cd
                    If BoadFileModule.DC_TBL(i).R(0) > 0 Then
                        net_stu = 1                     'ネット有
                        Exit For
                    End If
                Next i
                If net_stu = 0 Then                       'ネット無
                    Call MsgboxS(UpgradeUtility.ResourcesGetString(1511), 0, UpgradeUtility.ResourcesGetString(3913))
                    Exit Sub
                Else
                    Call DISP_SEL_INIT()            '選択解除
                    Call REDRAW_WIN()       '描画

                    DRAG_FF_SW = 0

                    wx(MENU_NETLS) = 0
                    MENU_code = 55
                    Call WindowShow(My.Forms.NET_VWIE, Me)
                    Call WindowShow(My.Forms.frmPTN_PhLay, Me)
                    Application.DoEvents()

                    Dim Bbb As NETPARA_MODULE.NETPARA
                    Bbb = BoadFileModule.NETS(0)
                    ' When NETS(0).X is positive, the C++ side moves all nets first. Each index
                    ' from 0 to NETS(0).X is then read into the one-slot S_NETS and written back
                    ' with SetNETS. NetType 1 marks this path for NETF_LIST.
                    If Bbb.X > 0 Then
                        DataSetLibrary.DataSet.Instance().CppFacade.CppNetMoveAll()
                        DoReDim(S_NETS, 1, False)
                        For i = 0 To BoadFileModule.NETS(0).X
                            GetNetTable(i, S_NETS)
                            BoadFileModule.SetNETS(i, S_NETS(0))
                        Next i
                        NetType = 1
                        WindowShow(My.Forms.NETF_LIST, Me)
                    End If
                    MENU_NAME_DISP()
                    Call MSG_DISP(153)

                    Application.DoEvents()

                    MENU_code = 55
                    ' Loads the resource cursor. If it comes back as the default cursor while
                    ' DMPoint is 1, it falls back to WCursor.
                    My.Forms.work_dw.P1.Cursor = UpgradeUtility.ResourcesGetCursor("Cursor0.cur")
                    If My.Forms.work_dw.P1.Cursor = Cursors.Default And DMPoint = 1 Then
                        My.Forms.work_dw.P1.Cursor = WCursor
                    End If
                End If

            Case 1 '条件表示
                ' Closes an open HOLE_OTHR first, so reopening it starts fresh in the simulation
                ' mode.
                If mini_win_ON(MENU_CONDC) = DD_Data_MODULE.ShowStatus.Show Then My.Forms.HOLE_OTHR.Close()

                My.Forms.work_dw.P1.Cursor = WCursor
                Call DISP_SEL_INIT()
                wx(MENU_VIEW3_2) = 6
                MENU_code = MENU_SIMYU
                WindowShow(My.Forms.HOLE_OTHR, Me)
                Call MENU_NAME_DISP()
                Call MSG_DISP(7)

            Case 2
                MENU_code = 120
                MENU_NAME_DISP()
                Call MSG_DISP(999)

                Dim Bbb As NETPARA_MODULE.NETPARA
                Bbb = BoadFileModule.NETS(0)
                ' Reloads the same net table as case 0, but sets NetType to 0 before NETF_LIST is
                ' shown.
                If Bbb.X > 0 Then
                    DataSetLibrary.DataSet.Instance().CppFacade.CppNetMoveAll()
                    Call DoReDim(S_NETS, 1, False)
                    Dim i As Short
                    For i = 0 To BoadFileModule.NETS(0).X
                        Call GetNetTable(i, S_NETS)
                        BoadFileModule.SetNETS(i, S_NETS(0))
                    Next i
                    NetType = 0
                    WindowShow(My.Forms.NETF_LIST, Me)
                End If

            Case 3 ' 先頭 ネット作成ｺﾏﾝﾄﾞ
                Call SetANetCmd()
                My.Forms.work_dw.RefreshPicture(0, True)
            Case 4 ' ネット作成コマンド
                Call SetPNetCmd()
                My.Forms.work_dw.RefreshPicture(0, True)
            Case 5 ' 終了 ネット作成ｺﾏﾝﾄﾞ
                Call SetSNetCmd()
            Case 6 ' 部品一括読込ボタン
                Call SetVGPinCmd()
                My.Forms.work_dw.RefreshPicture(0, True)

            Case 7 ' 部品/ネット検索ボタン
                MENU_code = 121
                MENU_NAME_DISP()
                Call MSG_DISP(999)
                Call UNLOAD_MINI_FORM(1)
                action_no = 4
                WindowShow(My.Forms.X_BUHIN_SRC, Me)
            Case 10
                If (LicenseKey.MODELNO = MENU_PARTF Or LicenseKey.MODELNO = MENU_NAMEF) Then     'G4なら部品表示時は問い合わせする
                    Dim Bbb As NETPARA_MODULE.NETPARA
                    Bbb = BoadFileModule.NETS(0)
                    ' With no nets, AndAlso skips the question and CMAIN_TO_NET(0) runs. With
                    ' nets, answering No shows the net list, and answering Yes converts instead.
                    If Bbb.X > 0 AndAlso MsgBox(UpgradeUtility.ResourcesGetString(10228), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No Then
                        Call Net_List()
                    Else
                        Call CMAIN_TO_NET(0)
                    End If
                Else
                    Dim Bbb As NETPARA_MODULE.NETPARA
                    Bbb = BoadFileModule.NETS(0)
                    ' Other models show the net list only when nets exist.
                    If Bbb.X > 0 Then Call Net_List()
                End If
            Case 20
                Call UNLOAD_MINI_FORM(99)
                ' Cases 20 and 21 open the same frmRef. They differ only in the value (0 or 1)
                ' stored just before it is shown.
                wx(MENU_VIEW3_2) = 0
                Call WindowShow(My.Forms.frmRef, Me)

            Case 21 'パーツリストファイルの位置付け
                Call UNLOAD_MINI_FORM(99)
                wx(MENU_VIEW3_2) = 1
                Call WindowShow(My.Forms.frmRef, Me)

            Case 30 ' レポートファイル出力
                Call UNLOAD_MINI_FORM(99)
                Call WindowShow(My.Forms.Breport, Me)

            Case 32 '対象物表示
                Call UNLOAD_MINI_FORM(99)
                ' Like a2 case 11, but with Blink_SW 1. It is skipped only when that window is
                ' already shown in this same mode.
                If mini_win_ON(40) = DD_Data_MODULE.ShowStatus.Show And Blink_SW = 1 Then Exit Sub
                Blink_SW = 1
                Call WindowShow(My.Forms.frmBrink, Me)
        End Select

ERR_PART_MOVE_MOD:

    End Sub

End Class
