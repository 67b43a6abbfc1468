' Exports the drawings selected in WOS to the printer, an HPGL file or a DXF file, chosen by
' PutTarget's index 0, 1 or 2. Kenzu first settles the output names. When drawings are merged into
' one layout or only one is listed, a save dialog gives a single file; otherwise a folder gets one
' file per drawing, named after the drawing. For each selected drawing it then marks which TF_IX
' layers belong to it, builds scale and display settings into WW, and passes the board data to
' CppDispTfdata. Net, comment and parts-mark output are added as the drawing's WFLAG characters
' ask. Files are opened with hp_init or DXF_init and closed with hp_out or DXF_out, and at the end
' ParaWrite saves the parameters unless PPACflg is set.
Imports Common
Imports Common.Declare_Nclstd
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the whole export in one pass and works on module-level state: TF_IX, AS_TF_IX, WOS,
    ''' WNAME, WFLAG, WS_LAYER, UpFlg, LandSuppress and the HPGL and DXF writer routines. Cancelling
    ''' the first confirmation or the file or folder dialog sets EndFlg to 1 before leaving.
    ''' </summary>
    Public Sub Kenzu()
        Dim pnx As Short
        ' Slot 0 holds the count of layer numbers collected and the numbers start at index 1, so
        ' up to 260 numbers fit after the count.
        Dim tflsq(260) As Short
        Dim numTfReg As Short
        ' Layer numbers looked up from Pcnv for the entries with L_ZOK 3 and 13; each stays 0 when
        ' no entry matches.
        Dim PartsLno(1) As Short
        Dim dummy As String
        Dim jjj As Short
        Dim dmpTfIx As Common.TFIndex
        ' Found flag shared by every duplicate search below; 1 means the value is already in
        ' tflsq.
        Dim aa As Integer
        Dim FOLDER As String
        Dim outPath As String = ""
        ' Used both as the existing-file flag of the overwrite check and as the loop counter of
        ' the tflsq searches.
        Dim Cnt As Short
        Dim idx As Short
        Dim wk As Short
        Dim Max_band As Short
        ' Filled once per drawing and then copied into WW(0) for the drawing call.
        Dim DspAllData As Common.DspAll

        '-------------------------------------------------
        '       図面範囲描画処理
        '               '92.9.30
        '-------------------------------------------------
        On Error GoTo PrivateError
        '--- 設定処理 ---
        '印刷出力範囲セット（一旦、すべて印字する）
        For i As Short = 0 To 299
            ' AS_TF_IX starts as a full copy of TF_IX. In this routine only its KASI field is
            ' changed per drawing later, so TF_IX keeps its own values.
            AS_TF_IX(i) = TF_IX(i)
        Next i
        '複数ファイル時は階層を作り書き込み
        '"92.10.01
        Dim ON_CNT As Integer = 0
        ' Becomes the default name offered by the save dialog: the first selected drawing's name
        ' with its spaces removed.
        Dim fName As String = ""
        '出力編集数を数える
        For I As Short = 1 To ZumenCnt
            ' Every selected drawing needs a name that is not blank. One that is empty after its
            ' spaces are stripped stops the export with a message, and its title depends on
            ' whether the target is HPGL.
            If WOS(I) = 1 Then
                ON_CNT = ON_CNT + 1
                Dim w_n As String
                Dim ww_n As String
                Dim j As Short
                ' All spaces are removed, not only the outer ones, so ' A B ' becomes 'AB'.
                w_n = Trim$(WNAME(I))
                ww_n = ""
                For j = 1 To Len(w_n)
                    If Mid$(w_n, j, 1) <> " " Then
                        ww_n = ww_n & Mid$(w_n, j, 1)
                    End If
                Next
                If Len(ww_n) > 0 Then
                    ' Only the first selected name is kept, because ON_CNT equals 1 only on the
                    ' first hit.
                    If ON_CNT = 1 Then fName = ww_n
                Else
                    If PutTarget.SelectedIndex = 1 Then
                        MsgBox(ResourcesGetString(3638), MsgBoxStyle.OkOnly, (ResourcesGetString(968)))
                    Else
                        MsgBox(ResourcesGetString(3638), MsgBoxStyle.OkOnly, (ResourcesGetString(8802)))
                    End If
                    EndFlg = 1
                    Exit Sub
                End If
            End If
        Next I
        ' Last OK/Cancel confirmation. Its text and title come from one pair of resources for HPGL
        ' and another pair for the other targets.
        If PutTarget.SelectedIndex = 1 Then
            If MsgBox(ResourcesGetString(964), MsgBoxStyle.OKCancel, (ResourcesGetString(969))) = MsgBoxResult.Cancel Then
                EndFlg = 1
                Exit Sub
            End If
        Else
            If MsgBox(ResourcesGetString(8803), MsgBoxStyle.OKCancel, (ResourcesGetString(8804))) = MsgBoxResult.Cancel Then
                EndFlg = 1
                Exit Sub
            End If
        End If

        ' A single output file is asked for when the layout box is checked or exactly one drawing
        ' is listed; otherwise the Else branch asks for a folder. Val of a non-numeric ListONCnt
        ' text is 0, which leads to the folder branch.
        Dim fDlg = New Common.DialogUtility.SaveFileDialogEX()
        '                                    20200702 合成出力クリック時と出力数が１の時もファイル名指定へ
        If chkLayout.Checked = True Or Val(ListONCnt.Text) = 1 Then
            With fDlg
                If PutTarget.SelectedIndex = 1 Then
                    ' The default extension and the proposed file name follow the target: PGL for
                    ' HPGL and DXF for the others.
                    .DefaultExt = "PGL"
                    .Filter = ResourcesGetString(965)
                Else
                    .DefaultExt = "DXF"
                    .Filter = ResourcesGetString(8805)
                End If
                If PutTarget.SelectedIndex = 1 Then
                    .FileName = fName & ".PGL"
                Else
                    .FileName = fName & ".DXF"
                End If

                .InitialDirectory = Common.PathUtility.GBR_DIR
                .CheckPathExists = True
                ' The dialog's own overwrite prompt is turned off because the code below looks for
                ' an existing file and asks with its own message.
                .OverwritePrompt = False

                ' Cancel sets EndFlg and leaves before any output is opened.
                If .ShowDialog() = DialogResult.Cancel Then
                    EndFlg = 1
                    Exit Sub
                Else
                    'フルパス取得
                    outPath = .FileName
                End If
            End With

            If Len(outPath) = 0 Then
                If PutTarget.SelectedIndex = 1 Then
                    MsgBox(ResourcesGetString(3638), MsgBoxStyle.OkOnly, (ResourcesGetString(968)))
                Else
                    MsgBox(ResourcesGetString(3638), MsgBoxStyle.OkOnly, (ResourcesGetString(8802)))
                End If
                Exit Sub
            End If
            Cnt = 0
            ' With one listed drawing the jump goes straight to the single-file check at UP_CHECK.
            ' The loop below looks in the chosen file's folder for a file with each selected
            ' drawing's stripped name and the target's extension, and stops at the first one
            ' found.
            If chkLayout.Checked = False Then
                If Val(ListONCnt.Text) = 1 Then GoTo UP_CHECK
                For I As Short = 1 To ZumenCnt
                    If WOS(I) = 1 Then
                        Dim w_n As String
                        Dim ww_n As String
                        Dim j As Short
                        w_n = Trim$(WNAME(I))
                        ww_n = ""
                        For j = 1 To Len(w_n)
                            If Mid$(w_n, j, 1) <> " " Then
                                ww_n = ww_n & Mid$(w_n, j, 1)
                            End If
                        Next
                        If Len(ww_n) > 0 Then
                            fName = (FileUtility.GetFilePath(outPath) + "\" + ww_n)
                            If PutTarget.SelectedIndex = 1 Then
                                fName = fName & ".PGL"
                            Else
                                fName = fName & ".DXF"
                            End If
                            If FileUtility.GetFileExists(fName) = True Then
                                Cnt = 1
                                Exit For
                            End If
                        End If
                    End If
                Next I
            Else
' Reached both from the layout case and by the jump above. fName then holds the chosen full path,
' which the merged DXF branch later passes to DXF_init.
UP_CHECK:
                fName = outPath
                If FileUtility.GetFileExists(fName) = True Then Cnt = 1
            End If
            ' Cnt of 1 means a target file already exists, and Cancel here leaves without writing
            ' anything.
            If Cnt > 0 Then
                If PutTarget.SelectedIndex = 1 Then
                    If MsgBox(ResourcesGetString(8811) & " " & ResourcesGetString(2861), MsgBoxStyle.OkCancel, (ResourcesGetString(969))) = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                Else
                    If MsgBox(ResourcesGetString(8811) & " " & ResourcesGetString(2861), MsgBoxStyle.OkCancel, (ResourcesGetString(8804))) = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Folder mode: each drawing later writes to FOLDER plus its stripped name plus the
            ' extension, which is why a backslash is appended here.
            With New FolderBrowserDialog
                .Description = ResourcesGetString(8588)
                .RootFolder = System.Environment.SpecialFolder.Desktop
                .SelectedPath = Common.PathUtility.GBR_DIR
                .ShowNewFolderButton = True
                If (.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
                    FOLDER = .SelectedPath & "\"
                Else
                    EndFlg = 1
                    Exit Sub
                End If

            End With

        End If

        ' Pens are prepared before any output is opened. When chkSuppress is checked,
        ' SuppressLand(1) runs here and SuppressLand(2) is called at the normal ends and on the
        ' DXF open and layer failures below.
        PenMake()
        If chkSuppress.CheckState = CheckState.Checked Then
            LandSuppress = True
        Else
            LandSuppress = False
        End If
        If LandSuppress = True Then
            Call SuppressLand(1)
        End If
        ' The parts layers are looked up only when the 64 bit is set in PayViewer. If several Pcnv
        ' entries share L_ZOK 3 or 13, the last one wins.
        If (DD_Data_MODULE.PayViewer And 64) Then
            PartsLno(0) = 0
            PartsLno(1) = 0
            For I As Short = 1 To Pcnv(0).PNo
                If Pcnv(I).L_ZOK = 3 Then PartsLno(0) = Pcnv(I).LNO
                If Pcnv(I).L_ZOK = 13 Then PartsLno(1) = Pcnv(I).LNO
            Next I
        End If
        dummy = ""

        ' Merged DXF output is opened once, before the per-drawing loop, with a layer list built
        ' from all selected drawings. HPGL files and per-drawing DXF files are opened inside the
        ' loop instead.
        If PutTarget.SelectedIndex = 2 And chkLayout.Checked = True Then
            ''AutoCADへの書き込み
            '全層数をレイヤー名にいれる
            If SouAsLayer.Checked = False Then
                ' Without SouAsLayer each selected drawing becomes one layer. A WS_LAYER that is
                ' blank or '0' is replaced from the drawing name and UpFlg is raised, and dummy
                ' collects the names separated by commas. Setting tflsq(0) to 0 passes an empty
                ' layer-number list to DXF_init.
                For I As Short = 1 To ZumenCnt
                    If WOS(I) = 1 Then
                        If Len(Trim(WS_LAYER(I))) = 0 Or Trim$(WS_LAYER(I)) = "0" Then
                            WS_LAYER(I) = NameGet(WNAME(I))
                            UpFlg = True
                        End If
                        If dummy = "" Then
                            dummy = NameGet(WS_LAYER(I))
                        Else
                            dummy = dummy & "," & NameGet(WS_LAYER(I))
                        End If
                    End If
                Next I
                tflsq(0) = 0
            Else
                ' SouAsLayer mode: the layer numbers of every selected drawing are merged into
                ' tflsq without duplicates. When LayerNameAdd is checked, the matching layer names
                ' are added to dummy in the same order.
                For i As Short = 0 To 260
                    tflsq(i) = 0
                Next i
                '層番号を配列にいれる
                Dim tflsqCnt As Short
                tflsqCnt = 1
                For I As Short = 1 To ZumenCnt
                    If WOS(I) = 1 Then
                        ' For each TF index whose flg is 1, the drawing's WS_ZOK list is searched
                        ' for its L_ZOK. Both Exit For statements leave only the l loop, so each
                        ' TF index adds at most one number per drawing.
                        For jjj = 1 To 255
                            For l As Integer = 1 To WSCnt(I)
                                '<<<
                                dmpTfIx = TF_IX(jjj)
                                If dmpTfIx.flg = 1 And WS_ZOK(l, I) = dmpTfIx.L_ZOK Then
                                    If tflsqCnt > 0 Then
                                        aa = 0
                                        ' Linear search over the numbers collected so far. A hit
                                        ' sets aa to 1 and the LNO is skipped.
                                        For Cnt = 0 To tflsqCnt - 1
                                            '<<<
                                            If tflsq(Cnt) = dmpTfIx.LNO Then
                                                aa = 1
                                                Exit For
                                            End If
                                        Next Cnt
                                    End If
                                    If aa = 0 Then
                                        '<<<
                                        tflsq(tflsqCnt) = dmpTfIx.LNO
                                        tflsqCnt = tflsqCnt + 1
                                        If LayerNameAdd.Checked = True Then
                                            If dummy.Length = 0 Then
                                                dummy = Trim$(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(dmpTfIx.LNO, FILE_LYOUT.LAY_Zno))
                                            Else
                                                dummy = dummy & "," & Trim$(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(dmpTfIx.LNO, FILE_LYOUT.LAY_Zno))
                                            End If
                                        End If
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next l
                        Next jjj
                        ' The WFLAG characters add the fixed entries 261 to 264, each at most once
                        ' across all drawings. An odd second character adds 261, a second
                        ' character whose integer half is 1 adds 262, a non-zero third character
                        ' adds 263, and a first character above 2 adds 264. For example, a second
                        ' character of 3 adds both 261 and 262, while 2 adds only 262.
                        If Val(Mid$(WFLAG(I), 2, 1)) > 0 Then
                            If Val(Mid$(WFLAG(I), 2, 1)) Mod 2 = 1 Then
                                If tflsqCnt > 0 Then
                                    aa = 0
                                    For Cnt = 0 To tflsqCnt - 1
                                        If tflsq(Cnt) = 261 Then
                                            aa = 1
                                            Exit For
                                        End If
                                    Next Cnt
                                End If
                                If aa = 0 Then
                                    tflsq(tflsqCnt) = 261
                                    tflsqCnt = tflsqCnt + 1
                                    If LayerNameAdd.Checked = True Then
                                        If dummy.Length = 0 Then
                                            dummy = ResourcesGetString(5772)
                                        Else
                                            dummy = dummy & "," & ResourcesGetString(5772)
                                        End If
                                    End If
                                End If
                            End If
                            If Val(Mid$(WFLAG(I), 2, 1)) \ 2 = 1 Then
                                If tflsqCnt > 0 Then
                                    aa = 0
                                    For Cnt = 0 To tflsqCnt - 1
                                        If tflsq(Cnt) = 262 Then
                                            aa = 1
                                            Exit For
                                        End If
                                    Next Cnt
                                End If
                                If aa = 0 Then
                                    tflsq(tflsqCnt) = 262
                                    tflsqCnt = tflsqCnt + 1
                                    If LayerNameAdd.Checked = True Then
                                        If dummy.Length = 0 Then
                                            dummy = ResourcesGetString(5807)
                                        Else
                                            dummy = dummy & "," & ResourcesGetString(5807)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If Val(Mid$(WFLAG(I), 3, 1)) <> 0 Then
                            If tflsqCnt > 0 Then
                                aa = 0
                                For Cnt = 0 To tflsqCnt - 1
                                    If tflsq(Cnt) = 263 Then
                                        aa = 1
                                        Exit For
                                    End If
                                Next Cnt
                            End If
                            If aa = 0 Then
                                tflsq(tflsqCnt) = 263
                                tflsqCnt = tflsqCnt + 1
                                If LayerNameAdd.Checked = True Then
                                    If dummy.Length = 0 Then
                                        dummy = ResourcesGetString(4588)
                                    Else
                                        dummy = dummy & "," & ResourcesGetString(4588)
                                    End If
                                End If
                            End If
                        End If
                        If Val(Strings.Left(WFLAG(I), 1)) > 2 Then
                            If tflsqCnt > 0 Then
                                aa = 0
                                For Cnt = 0 To tflsqCnt - 1
                                    If tflsq(Cnt) = 264 Then
                                        aa = 1
                                        Exit For
                                    End If
                                Next Cnt
                            End If
                            If aa = 0 Then
                                tflsq(tflsqCnt) = 264
                                tflsqCnt = tflsqCnt + 1
                                If LayerNameAdd.Checked = True Then
                                    If dummy.Length = 0 Then
                                        dummy = ResourcesGetString(2472)
                                    Else
                                        dummy = dummy & "," & ResourcesGetString(2472)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next I
                ' Stores the count in slot 0. After collecting 5 and 9, for example, tflsqCnt is 3
                ' and tflsq begins 2, 5, 9.
                tflsq(0) = tflsqCnt - 1
            End If
            ' Finds the first TF_IX entry from 1 to 255 whose flg is above 0, and its x1, y1, x2,
            ' y2 become the extents passed to DXF_init. If no entry is flagged, idx is left at
            ' 256.
            idx = 1
            Do
                Select Case TF_IX(idx).flg
                    Case Is > 0
                        Exit Do
                End Select
                idx = idx + 1
            Loop While idx <= 255

            '全層数をレイヤー名にいれる（ここ）
            If DXF_init(fName, TF_IX(idx).x1, TF_IX(idx).y1, TF_IX(idx).x2, TF_IX(idx).y2, tflsq(0), Pcnv(0), dummy) < 0 Then
                ' When DXF_init returns a negative value, land suppression is undone before
                ' leaving.
                MsgBox(ResourcesGetString(2557), MsgBoxStyle.OkOnly, (ResourcesGetString(8806)))
                If LandSuppress = True Then Call SuppressLand(2)
                Exit Sub
            End If

        End If
        ' Makes the comment line appear only once when the layout box is checked.
        Dim EndChk As Boolean
        EndChk = False
        ' Cleared so that the first selected drawing opens its output below. It is non-empty while
        ' a file is open and cleared after each file is closed, and the check after the loop
        ' closes whatever is still open.
        fName = ""
        For Jiku As Short = 1 To ZumenCnt
            If WOS(Jiku) = 1 Then
                Max_band = 0
                ' Only the file targets open output, and only when no file is currently open.
                If PutTarget.SelectedIndex > 0 And fName = "" Then
                    ' Per-drawing files are used only when the layout box is unchecked and more
                    ' than one drawing is listed; otherwise every drawing goes into outPath.
                    If chkLayout.CheckState = CheckState.Unchecked And Val(ListONCnt.Text) > 1 Then

                        Dim w_n As String
                        Dim ww_n As String
                        Dim j As Short
                        w_n = Trim$(WNAME(Jiku))
                        ww_n = ""
                        For j = 1 To Len(w_n)
                            If Mid$(w_n, j, 1) <> " " Then
                                ww_n = ww_n & Mid$(w_n, j, 1)
                            End If
                        Next
                        If PutTarget.SelectedIndex = 1 Then
                            fName = FOLDER & ww_n & ".PGL"
                        Else
                            fName = FOLDER & ww_n & ".DXF"
                        End If
                    Else
                        fName = outPath
                    End If
                    If PutTarget.SelectedIndex = 1 Then
                        ' A negative result from hp_init ends the export with EndFlg set.
                        If hp_init(fName) < 0 Then
                            MsgBox(ResourcesGetString(2557), MsgBoxStyle.OkOnly, (ResourcesGetString(966)))
                            EndFlg = 1
                            Exit Sub
                        End If
                    Else
                        ' Per-drawing DXF files are opened here; the merged DXF file was opened
                        ' before the loop.
                        If chkLayout.Checked = False Then

                            '出力レイヤーをセットする（１編集指定)
                            If SouAsLayer.Checked = True Then
                                ' Same collection as the merged branch, but for this drawing only
                                ' and without the duplicate search. tflsq and dummy are rebuilt
                                ' from scratch for each file.
                                dummy = ""
                                '全層数をレイヤー名にいれる
                                For i As Short = 0 To 260
                                    tflsq(i) = 0
                                Next i
                                '層番号を配列にいれる
                                numTfReg = 1
                                '<<<
                                For jjj = 1 To 255
                                    For l As Integer = 1 To WSCnt(Jiku)
                                        '<<<
                                        Dim dmpTfIx2 As Common.TFIndex = TF_IX(jjj)
                                        If dmpTfIx2.flg = 1 And WS_ZOK(l, Jiku) = dmpTfIx2.L_ZOK Then
                                            '<<<
                                            tflsq(numTfReg) = dmpTfIx2.LNO
                                            numTfReg = numTfReg + 1
                                            If LayerNameAdd.Checked = True Then
                                                If dummy.Length = 0 Then
                                                    '<<<
                                                    dummy = Trim$(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(dmpTfIx2.LNO, FILE_LYOUT.LAY_Zno))
                                                Else
                                                    '<<<
                                                    dummy = dummy & "," & Trim$(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(dmpTfIx2.LNO, FILE_LYOUT.LAY_Zno))
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Next l
                                Next jjj
                                ' The rules for adding 261 to 264 from WFLAG are the same as in
                                ' the merged branch.
                                If Val(Mid$(WFLAG(Jiku), 2, 1)) > 0 Then
                                    If Val(Mid$(WFLAG(Jiku), 2, 1)) Mod 2 = 1 Then
                                        tflsq(numTfReg) = 261
                                        numTfReg = numTfReg + 1
                                        If LayerNameAdd.Checked = True Then
                                            If dummy.Length = 0 Then
                                                dummy = ResourcesGetString(5772)
                                            Else
                                                dummy = dummy & "," & ResourcesGetString(5772)
                                            End If
                                        End If
                                    End If
                                    If Val(Mid$(WFLAG(Jiku), 2, 1)) \ 2 = 1 Then
                                        tflsq(numTfReg) = 262
                                        numTfReg = numTfReg + 1
                                        If LayerNameAdd.Checked = True Then
                                            If dummy.Length = 0 Then
                                                dummy = ResourcesGetString(5807)
                                            Else
                                                dummy = dummy & "," & ResourcesGetString(5807)
                                            End If
                                        End If
                                    End If
                                End If
                                If Val(Mid$(WFLAG(Jiku), 3, 1)) <> 0 Then
                                    tflsq(numTfReg) = 263
                                    numTfReg = numTfReg + 1
                                    If LayerNameAdd.Checked = True Then
                                        If dummy.Length = 0 Then
                                            dummy = ResourcesGetString(4588)
                                        Else
                                            dummy = dummy & "," & ResourcesGetString(4588)
                                        End If
                                    End If
                                End If
                                If Val(Strings.Left(WFLAG(Jiku), 1)) > 2 Then
                                    tflsq(numTfReg) = 264
                                    numTfReg = numTfReg + 1
                                    If LayerNameAdd.Checked = True Then
                                        If dummy.Length = 0 Then
                                            dummy = ResourcesGetString(2472)
                                        Else
                                            dummy = dummy & "," & ResourcesGetString(2472)
                                        End If
                                    End If
                                End If
                                ' numTfReg - 1 is the number of entries stored from index 1.
                                tflsq(0) = numTfReg - 1
                                idx = 1
                                Do
                                    Select Case TF_IX(idx).flg
                                        Case Is > 0
                                            Exit Do
                                    End Select
                                    idx = idx + 1
                                Loop While idx <= 255
                            Else
                                ' One layer per file, named after the drawing. A blank WS_LAYER is
                                ' filled from WNAME and UpFlg is raised; a value of '0' is kept
                                ' here.
                                tflsq(0) = 0
                                If Len(Trim(WS_LAYER(Jiku))) = 0 Then
                                    WS_LAYER(Jiku) = WNAME(Jiku)
                                    UpFlg = True
                                End If
                                dummy = NameGet(WS_LAYER(Jiku))
                                '全層数をレイヤー名にいれる
                                idx = 1
                                Do
                                    Select Case TF_IX(idx).flg
                                        Case Is > 0
                                            Exit Do
                                    End Select
                                    idx = idx + 1
                                Loop While idx <= 255
                            End If

                            '出力レイヤーをセットする
                            If DXF_init(fName, TF_IX(idx).x1, TF_IX(idx).y1, TF_IX(idx).x2, TF_IX(idx).y2, tflsq(0), Pcnv(0), dummy) < 0 Then
                                MsgBox(ResourcesGetString(2557), MsgBoxStyle.OkOnly, (ResourcesGetString(8806)))
                                If LandSuppress = True Then Call SuppressLand(2)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                ' In merged DXF output without SouAsLayer, each drawing switches the current layer
                ' to its own name. On failure the file is closed with DXF_out before leaving.
                If PutTarget.SelectedIndex = 2 And chkLayout.Checked = True And SouAsLayer.Checked = False Then
                    '全層数をレイヤー名にいれる
                    If DXF_LayerNameSet(NameGet(WS_LAYER(Jiku))) < 0 Then
                        MsgBox(ResourcesGetString(8800) & ResourcesGetString(1562), MsgBoxStyle.OkOnly, (ResourcesGetString(8806)))
                        Call DXF_out()
                        If LandSuppress = True Then Call SuppressLand(2)
                        Exit Sub
                    End If
                End If

                '図面データ描画用変数を予高に変換
                For ii As Short = 1 To 255
                    ' Every TF index first gets KASI 1. KASI is then cleared to 0 only where flg
                    ' is 1 and the L_ZOK appears in this drawing's WS_ZOK list, and AS_TF_IX is
                    ' what CppDispTfdata receives below.
                    AS_TF_IX(ii).KASI = 1
                    For j As Short = 1 To WSCnt(Jiku)
                        If AS_TF_IX(ii).flg = 1 And WS_ZOK(j, Jiku) = AS_TF_IX(ii).L_ZOK Then
                            AS_TF_IX(ii).KASI = 0
                            Exit For
                        End If
                    Next j
                Next ii
                ' A last WFLAG character of 1 mirrors about the vertical line through the middle
                ' of Sel_XY: with x1 = 10 and Width = 100 the axis is x = 60. The drawing call
                ' below then reads S_TF_DT and S_BTF_DT instead of the board file's arrays.
                If Val(Strings.Right(WFLAG(Jiku), 1)) = 1 Then
                    MirrorX(CSng(Sel_XY.Width / 2 + Sel_XY.x1))
                    ' When the third character is not zero, CppDrcMapAll runs over those arrays.
                    ' It uses the extents of the first TF_IX entry whose flg is exactly 1, and all
                    ' five c values are zeroed.
                    If Val(Mid$(WFLAG(Jiku), 3, 1)) <> 0 Then
                        idx = 1
                        Do
                            Select Case TF_IX(idx).flg
                                Case 1
                                    Exit Do
                            End Select
                            idx = idx + 1
                        Loop While idx <= 255
                        DRCM.R(0) = TF_IX(idx).x1
                        DRCM.R(1) = TF_IX(idx).y1
                        DRCM.R(2) = TF_IX(idx).x2
                        DRCM.R(3) = TF_IX(idx).y2
                        DRCM.m = 5
                        DRCM.c(0) = 0 : DRCM.c(1) = 0
                        DRCM.c(2) = 0 : DRCM.c(3) = 0
                        DRCM.c(4) = 0
                        Dim Bfix As DataSetLibrary.FilePackage.UniqueBfixCollection = DataSetLibrary.DataSet.ActiveBoardFile().Bfix
                        DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapAll(S_TF_DT,
                                                                                 Bfix.ToArray(),
                                                                                 S_BTF_DT,
                                                                                 DRCM,
                                                                                 DRCG(0).gap, DRCG(0).DCD)
                    End If
                End If

                'スケール計算
                Dim Sv As Single = WBAI(Jiku)
                ' CalcScale gets the drawing's WBAI factor and its WOFXY offsets. The SX1 to SY2
                ' window read after this call is what gets mapped onto the paper.
                Dim Svx As Single = WOFXY(0, Jiku)
                Dim Svy As Single = WOFXY(1, Jiku)
                CalcScale(Sv, Svx, Svy, False)
                Dim xs As Single
                Dim ys As Single
                ' Paper units per model unit on each axis; when box(2) is not at index 0, the
                ' paper's width and height are swapped. For example, a paper width of 297 over a
                ' window from 0 to 594 gives xs = 0.5.
                If box(2).SelectedIndex = 0 Then
                    xs = SelectPaper.Width / (SX2 - SX1)
                    ys = SelectPaper.Height / (SY2 - SY1)
                Else
                    xs = SelectPaper.Height / (SX2 - SX1)
                    ys = SelectPaper.Width / (SY2 - SY1)
                End If
                '作画倍率を設定

                With DspAllData
                    ' xc and yc carry the paper scale, and xmin to ymax carry the model window, so
                    ' CppDispTfdata maps the same area that was measured above.
                    .xc = xs : .yc = ys
                    .xcz = -1 : .ycz = -1
                    .act_layer = ACT_SOU_NO
                    ' The first WFLAG character gives the line width, with values above 2 reduced
                    ' by 3: 4 gives 1 and 2 stays 2. The file targets draw width 2 as 1.
                    wk = Val(Strings.Left(WFLAG(Jiku), 1))
                    If wk > 2 Then wk = wk - 3
                    .disp_width = wk
                    If PutTarget.SelectedIndex > 0 And wk = 2 Then
                        .disp_width = 1
                    End If
                    .gerber_in = GBER_IN_SW
                    .xmin = SX1 : .ymin = SY1
                    .xmax = SX2 : .ymax = SY2
                    .zx1 = -1 : .zy1 = -1
                    .zx2 = -1 : .zy2 = -1
                    .disp_sw = 1
                    If PutTarget.SelectedIndex > 0 Then
                        ' The file targets take a dot size from the drawing factor: Sv = 0.5 gives
                        ' 1 / 20 = 0.05. DXF also gets the offsets in zx1 and zy1, and the printer
                        ' uses PRI_DOT_SIZE instead.
                        .dot1 = 1 / (Sv * 40)
                        If PutTarget.SelectedIndex = 2 Then
                            .zx1 = Svx : .zy1 = Svy
                        End If
                    Else
                        .dot1 = PRI_DOT_SIZE
                    End If
                    .dot1_zm = 1
                    ' A SYS_PARA(2) value of -1 is moved to -2, so -1 here comes only from HatSW
                    ' being False or Waku_Only being checked.
                    .disp_hatch = SYS_PARA(2)
                    If .disp_hatch = -1 Then .disp_hatch = -2
                    If HatSW = False Then .disp_hatch = -1
                    If Waku_Only.Checked = True Then
                        .disp_hatch = -1
                    End If
                    .draw_mode = 13 : .draw_color = 0
                    .cnt = 0
                    If PutTarget.SelectedIndex < 2 Then
                        .disp_ref = REF_SIZE
                    Else
                        .disp_ref = REF_SIZE * Sv
                    End If
                    .disp_ref = Val(Ref_S.Text)
                    ' REF_SW takes the second WFLAG character, the same digit that selects 261 and
                    ' 262. dev_type maps PutTarget 0, 1 and 2 to 1, 2 and 3.
                    .REF_SW = Val(Mid$(WFLAG(Jiku), 2, 1))
                    .dev_type = PutTarget.SelectedIndex + 1  '0,1,2
                End With
                '<<<
                WW(0).fromDspAll(DspAllData)
                'PEN_Color
                wk = Val(Strings.Left(WFLAG(Jiku), 1))
                ' The colour call depends on the first WFLAG character divided by 3: 0 to 2 pick
                ' the first call, 3 to 5 the second, and higher values the third.
                wk = wk \ 3
                Select Case wk
                    Case 0
                        Disp_Color_Call(2816)
                    Case 1
                        Disp_Color_Call(1892)
                    Case Else
                        Disp_Color_Call(924)
                End Select
                Dim BaseFile As DataSetLibrary.FilePackage.BaseFile = DataSetLibrary.DataSet.ActiveBoardFile()
                ' Unmirrored drawings use the board file's Tfdt and Bfdt, and mirrored ones use
                ' S_TF_DT and S_BTF_DT. Both calls pass AS_TF_IX with this drawing's KASI marks
                ' and the WW block filled above.
                If Val(Strings.Right(WFLAG(Jiku), 1)) = 0 Then
                    DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(0, 0,
                                                                              AS_TF_IX,
                                                                              BaseFile.Tfdt.ToArray(),
                                                                              BaseFile.Bfix.ToArray(),
                                                                              BaseFile.Bfdt.ToArray(),
                                                                              WW)
                Else
                    DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(0, 0,
                                                                              AS_TF_IX,
                                                                              S_TF_DT,
                                                                              BaseFile.Bfix.ToArray(),
                                                                              S_BTF_DT,
                                                                              WW)
                End If
                Disp_Color_Call(-1)

                'Disp banpin Netline
                If Val(Mid$(WFLAG(Jiku), 3, 1)) <> 0 Then
                    ' Net output when the third character is not zero. The printer draws on
                    ' Printer.Graphics with the same window and scale, HPGL uses pen
                    ' HPGL_Pen(258), and DXF first selects layer 263.
                    If PutTarget.SelectedIndex = 0 Then
                        DispNet2(CShort(Mid$(WFLAG(Jiku), 3, 1)), SX1, SY1, SX2, SY2, xs, ys, PRI_DOT_SIZE, box(0).SelectedIndex, Mid$(WFLAG(Jiku), 4, 1), Printer.Graphics())
                    ElseIf PutTarget.SelectedIndex = 1 Then
                        HPGLNet(CShort(Mid$(WFLAG(Jiku), 3, 1)), CShort(Mid$(WFLAG(Jiku), 4, 1)), HPGL_Pen(258))
                    Else
                        Call DXF_layer(263)
                        DXFNet(Mid$(WFLAG(Jiku), 3, 1), Mid$(WFLAG(Jiku), 4, 1))
                    End If
                    '表面基盤データを見るため
                    If Val(Strings.Right(WFLAG(Jiku), 1)) = 1 Then
                        ' Mirrored drawings run CppDrcMapAll again after the nets, with the same
                        ' extents and zeroed settings as before the drawing call.
                        idx = 1
                        Do
                            Select Case TF_IX(idx).flg
                                Case 1
                                    Exit Do
                            End Select
                            idx = idx + 1
                        Loop While idx <= 255
                        DRCM.R(0) = TF_IX(idx).x1
                        DRCM.R(1) = TF_IX(idx).y1
                        DRCM.R(2) = TF_IX(idx).x2
                        DRCM.R(3) = TF_IX(idx).y2
                        DRCM.m = 5
                        DRCM.c(0) = 0 : DRCM.c(1) = 0
                        DRCM.c(2) = 0 : DRCM.c(3) = 0
                        DRCM.c(4) = 0
                        DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapAll(DRCM,
                                              DRCG(0).gap, DRCG(0).DCD)
                    End If
                End If

                'Disp Comment
                If chkComment.Checked = True And PutTarget.SelectedIndex < 2 Then
                    ' A factor of 0 shows a fixed resource text; otherwise the factor is followed
                    ' by a suffix. The comment joins the drawing name, a separator resource and
                    ' this text.
                    If WBAI(Jiku) = 0 Then
                        dummy = ResourcesGetString(5674)
                    Else
                        dummy = WBAI(Jiku) & ResourcesGetString(473)
                    End If
                    ' With the layout box checked, only the first drawing writes its comment,
                    ' because EndChk is set after it.
                    If chkLayout.CheckState = CheckState.Unchecked Or EndChk = False Then
                        HPGLComm(WNAME(Jiku) & ResourcesGetString(76) & dummy, Sv, HPGL_Pen(259))
                        If chkLayout.CheckState = CheckState.Checked Then
                            EndChk = True
                        End If
                    End If
                End If
                ' Parts marks: pnx stays 0 unless KASI in S_TF_IX is 0 for a parts layer, and 271
                ' takes precedence over 270 when both are. Max_band is reset to 0 for each
                ' drawing, and a value of 1 after Print_Parts_MK triggers Print_Parts_MK2.
                If (DD_Data_MODULE.PayViewer And 64) Then
                    'パーツマーク処理
                    If PcolTbl(0).col > 0 And PCK.Checked = True Then
                        pnx = 0
                        If S_TF_IX(PartsLno(0)).KASI = 0 Then pnx = 270
                        If S_TF_IX(PartsLno(1)).KASI = 0 Then pnx = 271
                        If Val(Strings.Right(WFLAG(Jiku), 1)) = 0 Then
                            Call Print_Parts_MK(pnx, Mount_Men(Jiku), S_TF_IX, BaseFile.Tfdt.ToArray(), SX1, SY1, SX2, SY2, xs, ys, PRI_DOT_SIZE, box(0).SelectedIndex, Mid$(WFLAG(Jiku), 4, 1), Max_band, Mid$(WFLAG(Jiku), 1, 1))
                        Else
                            Call Print_Parts_MK(pnx, Mount_Men(Jiku), S_TF_IX, S_TF_DT, SX1, SY1, SX2, SY2, xs, ys, PRI_DOT_SIZE, box(0).SelectedIndex, Mid$(WFLAG(Jiku), 4, 1), Max_band, Mid$(WFLAG(Jiku), 1, 1))
                        End If
                        If Max_band = 1 Then Call Print_Parts_MK2(pnx, Mount_Men(Jiku))
                    End If
                End If
                ' In per-drawing mode the open file is closed only when another selected drawing
                ' follows. fName is then cleared so that drawing opens its own file, and the last
                ' file is closed after the loop.
                If chkLayout.CheckState = CheckState.Unchecked Then
                    If Jiku < ZumenCnt Then
                        '次の層のサンショウの図面があるかどうかの検査
                        aa = 0
                        For ii As Short = Jiku + 1 To ZumenCnt
                            If WOS(ii) = 1 Then
                                aa = 1
                                Exit For
                            End If
                        Next ii
                        If aa = 1 Then
                            If PutTarget.SelectedIndex = 1 Then
                                If hp_out() < 0 Then
                                    MsgBox(ResourcesGetString(2548), MsgBoxStyle.OkOnly, (ResourcesGetString(966)))
                                    Exit Sub
                                Else
                                    fName = ""
                                End If
                            Else
                                If DXF_out() < 0 Then
                                    MsgBox(ResourcesGetString(8012), MsgBoxStyle.OkOnly, (ResourcesGetString(8806)))
                                    Exit Sub
                                Else
                                    fName = ""
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next Jiku
        ' Closes the file still open, either the single merged file or the last per-drawing one. A
        ' negative result from hp_out or DXF_out shows an error and leaves.
        If fName <> "" Then
            If PutTarget.SelectedIndex = 1 Then   'HPGL
                If hp_out() < 0 Then  '-1がはいってきたら
                    MsgBox(ResourcesGetString(2548), MsgBoxStyle.OkOnly, (ResourcesGetString(966)))
                    Exit Sub
                End If
            Else
                If DXF_out() < 0 Then  '-1がはいってきたら
                    MsgBox(ResourcesGetString(8012), MsgBoxStyle.OkOnly, (ResourcesGetString(8806)))
                    Exit Sub
                End If
            End If
            fName = ""
        End If

        ' With PPACflg set the parameter file is not written, but land suppression is still
        ' undone.
        If PPACflg = True Then
            If LandSuppress = True Then
                Call SuppressLand(2)
            End If

            Exit Sub
        End If
        ' The settings are written to a file next to B_FILE_NAME with the extension PPR, and UpFlg
        ' is cleared afterwards.
        Call ParaWrite(Common.FileUtility.ChangeExtention(B_FILE_NAME, "PPR"), 0)
        UpFlg = False
        If LandSuppress = True Then
            Call SuppressLand(2)
        End If

        Exit Sub

' Error handler for the whole routine. After the message, Resume Next continues at the statement
' after the one that failed, so the export carries on rather than stopping.
PrivateError:
        If PutTarget.SelectedIndex = 1 Then
            MsgBox(ResourcesGetString(3624), MsgBoxStyle.OkOnly, (ResourcesGetString(967)))
        Else
            MsgBox(ResourcesGetString(3624), MsgBoxStyle.OkOnly, (ResourcesGetString(8280) & ResourcesGetString(8282)))
        End If
        Resume Next
    End Sub


End Class
