' Reads a DXF file into a chosen drawing layer and keeps the dialog's choices in a parameter file
' next to the board file, with the same name and the extension DGP. UpFlg is the shared change
' flag. Load holds it at -1 while it fills the controls, so the change handlers do not mark
' anything. It is 0 once loading is done and 1 after the user edits something. Close and Execute
' write the parameters only while it is above 0. The four import check boxes are packed into the
' bit mask DGpara.DtKind (1, 2, 4, 8). Close and Execute pack it, and Load unpacks it. Execute
' validates the inputs, checks whether the target layer already holds records, calls ReadMain,
' registers undo, then rescales and redraws.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage
Imports Microsoft.VisualBasic.Compatibility
Imports Common.DXF_REC_MODULE
Imports Common
Imports DD_Data_MODULE

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form


    '*************************************************************
    '**   閉じるボタン
    '*************************************************************
    Private Sub CAnSSCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CAnSSCmd.Click
        Dim ii As Integer

        ' Only asks when the user changed something; during Load UpFlg is -1, so it does not
        ' count. Yes saves and closes, No closes without saving, Cancel keeps the form open.
        If UpFlg > 0 Then
            ii = MsgBox(ResourcesGetString(5878) _
                        , MsgBoxStyle.YesNoCancel, ResourcesGetString(2273))

            If ii = MsgBoxResult.Cancel Then Exit Sub
            ' Cleared before saving; a failed write sets it again, so the next Close still asks.
            UpFlg = 0

            If ii = MsgBoxResult.Yes Then
                ' Packs the check boxes into a mask, e.g. InChk0 and InChk2 checked gives 1 + 4 =
                ' 5. The unary minus turns a checked Boolean (-1) into 1.
                ii = 0
                If InChk0.Checked = True Then ii = 1
                If -InChk1.Checked > 0 Then ii = ii + 2
                If -InChk2.Checked > 0 Then ii = ii + 4
                If -InChk3.Checked > 0 Then ii = ii + 8
                DGpara.DtKind = ii
                Dim fileName As String = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "DGP")
                ' A True result shows a message, sets UpFlg back to 1 and returns without closing.
                If GParaWrite(fileName) Then
                    MsgBox(ResourcesGetString(3060), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    UpFlg = 1
                    Exit Sub
                End If
            End If
        Else
        End If
        ' Reached on No, after a False result from GParaWrite, or when nothing was changed.
        Close()
    End Sub
    '//****************************************************************
    '//	画層と線種_コンボのSelectedIndexが変わったとき	
    '//****************************************************************
    Private Sub DCmb0_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DCmb0.SelectedIndexChanged
        ' Skips DnoGai only while Load runs (UpFlg -1); Load sets DnoGai itself after it reselects
        ' this combo.
        If UpFlg >= 0 Then
            DnoGai = CInt(VB6.GetItemData(DCmb0, DCmb0.SelectedIndex))
        End If
        '//外部ファイルを作るため 06/19
        DGpara.LDCode = CInt(VB6.GetItemData(DCmb0, DCmb0.SelectedIndex))

        ' Only 0 becomes 1; the -1 used during Load is left alone, so selections made by Load do
        ' not mark the settings dirty.
        If UpFlg = 0 Then
            UpFlg = 1
        End If
    End Sub

    '//***************************************************
    '//   マクロ変換するCheckを変えた時
    '//***************************************************
    Private Sub InChk0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InChk0.CheckedChanged
        ' Same dirty rule as the combo handler; the other three boxes repeat it.
        If UpFlg = 0 Then
            UpFlg = 1
        End If
    End Sub

    Private Sub InChk1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InChk1.CheckedChanged
        If UpFlg = 0 Then
            UpFlg = 1
        End If
    End Sub

    Private Sub InChk2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InChk2.CheckedChanged
        If UpFlg = 0 Then
            UpFlg = 1
        End If
    End Sub

    Private Sub InChk3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InChk3.CheckedChanged
        If UpFlg = 0 Then
            UpFlg = 1
        End If
    End Sub

    '//*********************************************************
    '//   すべてチェック
    '//*********************************************************
    Private Sub InCmd0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InCmd0.Click
        ' Setting Checked raises CheckedChanged for each box whose state really changes, so this
        ' marks the settings dirty through those handlers.
        InChk0.Checked = True
        InChk1.Checked = True
        InChk2.Checked = True
        InChk3.Checked = True
    End Sub

    ''' <summary>
    ''' Clearing works the same way and also marks the settings dirty.
    ''' </summary>
    Private Sub InCmd1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InCmd1.Click
        InChk0.Checked = False
        InChk1.Checked = False
        InChk2.Checked = False
        InChk3.Checked = False
    End Sub

    Private Sub ExecSSCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExecSSCmd.Click
        Dim Ky As Integer
        Dim ii As Integer
        Dim Sx As Single
        Dim Ac As Integer
        Dim jdn As String
        Dim Cu As Cursor

        jdn = ""
        ' ReDim without Preserve resets the range arrays for this run; only slots 1 and 2 are used
        ' below.
        ReDim DO_ST(2), DO_EN(2), SEL_SP(2), SEL_EP(2)

        '//*************************************************
        '//	データ入力
        '//*************************************************
        GasoGai = ""
        ' Checks run in a fixed order, each stopping with a message: layer mode text, target
        ' layer, line code, then the character line code, then the file path.
        If Len(GasouCmb.Text) = 0 Then
            MsgBox(ResourcesGetString(8283) & ResourcesGetString(8284) _
                    , MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Exit Sub
        End If

        If LayCmb.SelectedIndex = -1 Then
            MsgBox(ResourcesGetString(3642) & ResourcesGetString(8284) _
                    , MsgBoxStyle.OkOnly, ResourcesGetString(8280) & ResourcesGetString(8281))
            Exit Sub
        End If

        If DCmb0.SelectedIndex = -1 Then
            MsgBox(ResourcesGetString(922) & ResourcesGetString(8284) _
                    , MsgBoxStyle.OkOnly, ResourcesGetString(8280) & ResourcesGetString(8281))
            Exit Sub
        End If
        '//********************************************************
        '//	格納：LNoGAI,DnoGAI,GasoGAIの３指定
        '//********************************************************       
        LNoGai = CInt(VB6.GetItemData(LayCmb, LayCmb.SelectedIndex))
        GasoGai = UCase(GasouCmb.Text)

        ' The second line-code combo is required only when InChk3 is checked.
        If -InChk3.Checked > 0 Then
            If DCmb1.SelectedIndex = -1 Then
                MsgBox(ResourcesGetString(4836) & ResourcesGetString(922) & ResourcesGetString(8284) _
                        , MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
                Exit Sub
            End If
        End If
        '//******************************************************************
        '//	ファイル名が入力されていてる場合存在をチェック
        '//******************************************************************
        If Len(Trim(InDXFTxt.Text)) = 0 Then
            ' Checks in turn for a blank path, a missing file, then a zero-length file.
            MsgBox(ResourcesGetString(8281) + ResourcesGetString(8280) + ResourcesGetString(8284) _
                    , MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Exit Sub

        ElseIf Not FileUtility.GetFileExists(InDXFTxt.Text) Then
            MsgBox(ResourcesGetString(4722), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Exit Sub

        ElseIf FileUtility.GetFileSize(InDXFTxt.Text, -1) = 0 Then
            MsgBox(ResourcesGetString(4724) & ResourcesGetString(1562), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Exit Sub

        Else

        End If
        ' Stays 0 unless the user agrees below to replace records already in the target layer.
        DFlg = 0  '//DELRECを行わないフラグ

        ii = 0
        If InChk0.Checked = True Then ii = 1
        If -InChk1.Checked > 0 Then ii = ii + 2
        If -InChk2.Checked > 0 Then ii = ii + 4
        If -InChk3.Checked > 0 Then ii = ii + 8
        ' A zero mask means no data kind is selected, so there is nothing to import.
        If ii = 0 Then
            MsgBox(ResourcesGetString(8102), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Exit Sub

        Else
        End If

        Ac = 0
        ii = LNoGai
        Ky = 1
        ' Records the layer's record range SP to EP-1 in slot Ky = 1; UNDO_REG_DELADD receives Ky
        ' if old records are replaced.
        SEL_SP(Ky) = TF_IX(ii).SP
        SEL_EP(Ky) = TF_IX(ii).EP - 1
        Sx = TF_IX(ii).SP
        ' Walks the layer's records. Unflagged records advance by one, and a flagged record with
        ' IID 9 jumps to the index in R(0). Any other flagged record means live data, so the walk
        ' stops with Ac = 1. E.g. SP = 100 with record 100 flagged IID 9 and R(0) = 150 continues
        ' at 150.
        Do Until Sx >= TF_IX(ii).EP
            TFDT = TF_DT(CInt(Sx))
            If TFDT.flg > 0 Then
                If TFDT.IID = 9 Then
                    Sx = TFDT.R(0)
                Else
                    Ac = 1
                    Exit Do
                End If
            Else
                Sx = Sx + 1
            End If

        Loop

        '//***********************************************************
        If Ac > 0 Then
            ' OK sets DFlg to 1, so the existing records are replaced; Cancel stops before
            ' anything is read.
            Ac = MsgBox(ResourcesGetString(8288) _
                    , MsgBoxStyle.OkCancel, ResourcesGetString(8280) + ResourcesGetString(8281))

            If Ac = MsgBoxResult.Cancel Then Exit Sub

            DFlg = 1
        End If
        ' A final confirmation is always asked, whether or not the layer had data.
        Ac = MsgBox(ResourcesGetString(3599) & ResourcesGetString(1410) _
                , MsgBoxStyle.OkCancel, ResourcesGetString(8280) + ResourcesGetString(8281))

        If Ac = MsgBoxResult.Cancel Then Exit Sub

        '//**********************************************************************************
        '//	読み込み作業を行う 
        '//**********************************************************************************
        PID = DGpara.SFLG
        ' Resets the counters ReadMain reports through, so the checks after it reflect only this
        ' read.
        ErrId = 0
        PolyLineCnt = -1

        LayerCheck = 0
        DxfMCheck = 0


        '// READ CURSOR      カーソルを砂時計にする
        Cu = Cursor.Current
        ' The saved cursor is put back as soon as ReadMain returns.
        Cursor.Current = Cursors.WaitCursor


        ReadMain(InDXFTxt.Text)

        ' READ Finish  カーソルを元に戻す
        Cursor.Current = Cu

        ' ErrId 0 is the success path; any other value only shows an error and leaves the form
        ' open.
        If ErrId = 0 Then
            If LayerCheck > 0 Then
                MsgBox(ResourcesGetString(9104), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            End If
            If DxfMCheck <> 0 Then  '20060316
                MsgBox(ResourcesGetString(9700), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            End If

            ' Slots 1 and 2 of DO_ST/DO_EN hold up to two ranges of added records, and a negative
            ' end marks an empty slot. A lone range in slot 2 is moved to slot 1, so ii counts
            ' ranges packed from 1. E.g. DO_EN(1) = -1 and DO_EN(2) = 500 copies slot 2 into slot
            ' 1 with ii = 1.
            If (DO_EN(1) >= 0) Or (DO_EN(2) >= 0) Then
                If DO_EN(1) < 0 Then
                    DO_ST(1) = DO_ST(2)
                    DO_EN(1) = DO_EN(2)
                    ii = 1
                ElseIf DO_EN(2) < 0 Then
                    ii = 1
                Else
                    ii = 2
                End If
                ' Delete-and-add undo is used when old records were replaced; otherwise add-only
                ' undo.
                If DFlg > 0 Then '//デリート前のRECを確保、使用後解放している。
                    UNDO_REG_DELADD(ii, Ky)
                Else
                    UNDO_REG_ADD(ii)
                End If
                Bord_After()

                PickAll()
                MapAll()

                MLINE(0).x1 = 99999

                ' Sets the view extents from Sel_XY padded by 20 on each side. E.g. x1 = 0 and x2
                ' = 1000 give X_MIN = -20, X_MAX = 1020 and SYS_PARA(1) = 1040.
                MIN_MAX_SET(0)
                X_MIN = Sel_XY.x1 - 20
                Y_MIN = Sel_XY.y1 - 20
                X_MAX = Sel_XY.x2 + 20
                Y_MAX = Sel_XY.y2 + 20

                ActiveBoardFile().Tfix.SetMINMAX(CSng(X_MIN), CSng(Y_MIN), CSng(X_MAX), CSng(Y_MAX))
                SYS_PARA(1) = X_MAX - X_MIN
                work_dw.InitP1Scales()
                ' Pick and map run again after InitP1Scales so they use the new scales.
                PickAll()
                MapAll()
                ii = 1
                DISP_TF_DT_CALL(ii, 0)

                ' BAI is set before ZOOM_out_prc, which zooms out from the fitted extents.
                BAI = 0.5
                ZOOM_out_prc()

            End If
            ' Set after every successful read, even when no record range was added.
            TFDT_UPDATE_SW(Surface) = 1

            MsgBox(ResourcesGetString(3613), MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))

            '//	パラメータ設定
            If UpFlg > 0 Then
                Ac = 0
                If InChk0.Checked = True Then Ac = 1
                If InChk1.Checked = True Then Ac = Ac + 2
                If InChk2.Checked = True Then Ac = Ac + 4
                If InChk3.Checked = True Then Ac = Ac + 8

                DGpara.DtKind = Ac

                Dim fileName As String = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "DGP")

                ' A True result shows a message and returns without closing; UpFlg keeps its value
                ' here.
                If GParaWrite(fileName) Then
                    MsgBox(ResourcesGetString(3060), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
            End If
            Close()
        Else

            ' For ErrId -10 the layer mode text goes in the message only when GasoFlg(0) is 0;
            ' otherwise the parentheses are empty.
            If ErrId = -10 Then
                If GasoFlg(0) = 0 Then
                    jdn = GasouCmb.Text
                End If
                MsgBox(ResourcesGetString(8283) & "( " & jdn & " ) " & ResourcesGetString(8294) _
                    , MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            Else
                ' Any other failure shows the raw ErrId and ModId.
                MsgBox(ResourcesGetString(1585) & " Errid : " & CStr(ErrId) & " ModId : " & CStr(ModId) _
                        , MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
            End If
        End If


    End Sub

    Private Sub frmDXF_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The handler at er resumes with the next statement, so an error in any step, such as
        ' reading the parameter file, skips that step and the form still opens.
        On Error GoTo er
        frmDXF_InitString()

        Dim i As Integer
        Dim ii As Integer

        Dim DxfName As String

        SetCharset(Me)

        Call Instance().Atr.SetLayerName()
        Call ZOKUSEI_INT()
        ' Keeps the change handlers from marking the settings dirty while the controls are filled;
        ' it is set to 0 near the end of Load.
        UpFlg = -1

        InDXFTxt.Text = ""
        LayCmb.Items.Clear()
        ' Lists only layers 1 to 255 whose flg is 1, as "number:name", with the layer number as
        ' item data.
        For i = 1 To 255
            If TF_IX(i).flg = 1 Then
                LayCmb.Items.Add(CStr(i) & ":" & Instance().Atr.GetLayerNameFromZNo(TF_IX(i).L_ZOK))
                VB6.SetItemData(LayCmb, LayCmb.Items.Count - 1, i)
            End If
        Next
        LayCmb.SelectedIndex = -1
        '//*********************************************************
        '//	線種の入力
        '//*********************************************************
        DCmb0.Items.Clear()
        DCmb1.Items.Clear()
        ' DC_TBL(0).cd holds the entry count. Only entries with cd below 10000, typ 0 and R(0) at
        ' least 0.01 go into both combos, with the code as item data.
        For i = 1 To DC_TBL(0).cd
            If (DC_TBL(i).cd < 10000) And (DC_TBL(i).typ = 0) And (DC_TBL(i).R(0) >= 0.01F) Then
                DCmb0.Items.Add("D" & CStr(DC_TBL(i).cd) & " ," & GetAptString(DC_TBL(i)))
                VB6.SetItemData(DCmb0, DCmb0.Items.Count - 1, DC_TBL(i).cd)

                DCmb1.Items.Add("D" & CStr(DC_TBL(i).cd) & " ," & GetAptString(DC_TBL(i)))
                VB6.SetItemData(DCmb1, DCmb1.Items.Count - 1, DC_TBL(i).cd)
            End If
        Next
        '//****************************************************************************************
        '//	デフォルト設定
        '//****************************************************************************************        
        InChk0.Checked = True
        InChk1.Checked = True
        InChk2.Checked = True
        InChk3.Checked = True

        GasouCmb.Text = ResourcesGetString(8299) '//「画層別」
        DGpara.LDCode = -1
        DGpara.LDCode = -1
        DGpara.ChrDcode = -1

        DxfName = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "DGP")

        If FileUtility.GetFileExists((DxfName)) Then
            ' A result of 0 is treated as a good read; otherwise the defaults stay.
            If GParaRead(DxfName) = 0 Then
                ' If the layer mode combo has items, the saved text is selected or typed in.
                ' Otherwise the saved text and the default layer mode entry are added as items.
                If GasouCmb.Items.Count > 0 Then
                    For i = 0 To GasouCmb.Items.Count - 1
                        If GasouCmb.Items(i) = DGpara.Layer Then
                            GasouCmb.SelectedIndex = i
                            Exit For
                        End If
                    Next i
                    If GasouCmb.SelectedIndex < 0 Then
                        GasouCmb.Text = Trim(DGpara.Layer)
                    End If
                Else
                    GasouCmb.Text = Trim(DGpara.Layer)
                    GasouCmb.Items.Add(GasouCmb.Text)
                    GasouCmb.Items.Add(ResourcesGetString(8299)) '//「画層別」
                End If

                '//描画レイヤコンボのセット       15/10/13
                For i = 0 To LayCmb.Items.Count - 1
                    ' If no layer matches the saved LNO, the combo stays unselected and Execute
                    ' will ask for one.
                    If VB6.GetItemData(LayCmb, i) = DGpara.LNO Then
                        LayCmb.SelectedIndex = i
                        Exit For
                    End If
                Next i

                '//504F 2005/09/06 外部ファイルにはDScを使うように変更した、03/20
                For i = 0 To DCmb0.Items.Count - 1
                    If VB6.GetItemData(DCmb0, i) = DGpara.LDCode Then
                        DCmb0.SelectedIndex = i
                        ' DnoGai is set here because the change handler skips it while UpFlg is
                        ' -1.
                        DnoGai = CInt(VB6.GetItemData(DCmb0, DCmb0.SelectedIndex))
                        Exit For
                    End If
                Next i

                '//2006/03/28 次に入れた
                ii = DGpara.DtKind
                ' Unpacks the mask by testing and removing bits from the low end. E.g. DtKind = 5:
                ' bit 1 is set, leaving 4, so InChk1 is cleared; bit 4 is set, leaving 0, so
                ' InChk3 is cleared. Only InChk0 and InChk2 stay checked.
                If (ii Mod 2) = 0 Then
                    InChk0.Checked = False
                Else
                    ii = ii - 1
                End If
                If (ii Mod 4) = 0 Then
                    InChk1.Checked = False
                Else
                    ii = ii - 2
                End If
                If (ii Mod 8) = 0 Then
                    InChk2.Checked = False
                Else
                    ii = ii - 4
                End If
                If (ii) = 0 Then
                    InChk3.Checked = False
                Else
                End If

                ' MDno and MHaba come from the saved character line code; MHaba takes that entry's
                ' R(0), or 0 if no entry matches. The inner loop reuses ii.
                For i = 0 To DCmb1.Items.Count - 1
                    If VB6.GetItemData(DCmb1, i) = DGpara.ChrDcode Then
                        DCmb1.SelectedIndex = i
                        MDno = CInt(VB6.GetItemData(DCmb1, DCmb1.SelectedIndex))
                        MHaba = 0
                        For ii = 1 To DC_TBL(0).cd
                            If MDno = DC_TBL(ii).cd Then
                                MHaba = DC_TBL(ii).R(0)
                                Exit For
                            End If
                        Next ii
                        Exit For
                    End If
                Next i

                If Len(Trim(DGpara.Fname)) > 0 Then
                    InDXFTxt.Text = Trim(DGpara.Fname)
                End If

                ' SFLG also becomes PID at the start of Execute.
                If DGpara.SFLG = 0 Then
                    SBChk.Checked = False
                Else
                    SBChk.Checked = True
                End If
                '//「背景図面スキャン」
            End If
        End If
        UpFlg = 0

        '//**************************
        '//	FRM中央に移動
        '//**************************

        Top = MIRACLE_1.Top + (System.Windows.Forms.Screen.GetBounds(MIRACLE_1).Height - Height) / 2
        ' Top uses the height of the screen holding MIRACLE_1, and Left uses the primary screen
        ' width; both are offset by MIRACLE_1's position.
        Left = MIRACLE_1.Left + (My.Computer.Screen.Bounds.Width - Width) / 2

        Exit Sub
er:
        Resume Next
    End Sub

    '*****************************************************************************
    '   frmDXF文字列変換
    '*****************************************************************************
    Private Sub frmDXF_InitString()
        ' An error on one caption does not stop the remaining captions from being set.
        On Error Resume Next

        Me.Text = ResourcesGetString(8280) + ResourcesGetString(8281)

        '//ラベル
        Label1.Text = ResourcesGetString(3242)

        '//コマンドボタン
        InDXFCmd.Text = ResourcesGetString(3803)      '//"参照(&R)..."
        ExecSSCmd.Text = ResourcesGetString(4360)     '//"実行(&E)"
        CAnSSCmd.Text = ResourcesGetString(6511)      '//"キャンセル"
        ' Some captions are built from two resource strings joined together, matching the form
        ' title.
        LayerSetCmd.Text = ResourcesGetString(8283) + ResourcesGetString(5866)    '//"画層設定(&L)..."
        ParaCmd0.Text = ResourcesGetString(2283)      '//"セーブ(&S)"
        ParaCmd1.Text = ResourcesGetString(2273)      '//"ロード(&O)"

        '//フレーム    
        GroupBox1.Text = ResourcesGetString(4420)      '//"DXFへの変換データの種類"

        '//チェックボックス
        InChk0.Text = ResourcesGetString(5307)         '//"マクロ変換図面"
        InChk1.Text = ResourcesGetString(8296)         '//"寸法と記号図面"
        InChk2.Text = ResourcesGetString(265)         '//"文字"
        InChk3.Text = ResourcesGetString(4798)         '//"点検口記号"
        SBChk.Text = ResourcesGetString(4401) + ResourcesGetString(8285)      '//"背景図面スキャン"
    End Sub
End Class
