' Drives a DXF import dialog: it loads a saved parameter set into the controls, picks the input
' DXF file, scans the file's layer table to fill the layer combo, and parses a whole DXF file
' section by section. DXFRead takes one group-code/value pair at a time from the byte buffer
' DXFData into Buff(0) and Buff(1), advancing DXFCnt. LayerRead and ReadMain loop on it and pass
' each pair, by SecId, to section readers such as HeaderRead and TableRead, which set SecId back
' to 0 on ENDSEC. The readers share form-level state (SecId, DataId, ErrId, SunStr, GasoFlg,
' LayerCheck) that must be reset before each scan. Control change handlers copy values into DGpara
' and mark UpFlg.
Option Strict Off
Option Explicit On
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header extents built up by HeaderRead across calls, one pair per call: bi and ay take the
    ''' $EXTMIN X and Y, az and bb the $EXTMAX X and Y.
    ''' </summary>
    Dim ay As Single
    Dim az As Single
    Dim bb As Single
    Dim bc As Single
    Dim bd As Single
    Dim be As Single
    Dim bh As Single
    Dim bi As Single

	''' <summary>
	''' Loads a parameter file chosen in the dialog into DGpara through GParaRead, then shows DGpara
	''' in the controls; any runtime error jumps to the empty ErrorHandler and the click ends
	''' silently.
	''' </summary>
	Private Sub ParaCmd0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaCmd0.Click
		'ﾊﾟﾗﾒｰﾀｰ読み込み 
		
		Dim i As Integer
		Dim j As Integer
		Dim GetName As String
		
		On Error GoTo ErrorHandler
        Dim openFileDialog1 As New Common.DialogUtility.OpenFileDialogEX

        With openFileDialog1
            .Title = ResourcesGetString(2283)
            .DefaultExt = "DGP"
            .InitialDirectory = Common.FileUtility.GetFilePath(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)

            GetName = ResourcesGetString(8290)
            .Filter = GetName

            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            GetName = .FileName
        End With

        If Len(GetName) > 0 Then
            If GParaRead(GetName) = 0 Then
                i = 0
                ' Adds the resource 8299 entry if it is absent, so a DGpara.Layer equal to it can
                ' be selected even when the combo holds no layer names from LayerRead.
                If Not GasouCmb.Items.Contains(ResourcesGetString(8299)) Then
                    GasouCmb.Items.Add((ResourcesGetString(8299)))
                End If
                If GasouCmb.Items.Count > 0 Then
                    For j = 0 To GasouCmb.Items.Count - 1
                        If GasouCmb.Items.Item(j) = DGpara.Layer Then
                            GasouCmb.SelectedIndex = j
                            Exit For
                        End If
                    Next j

                    ' When no item matches the stored layer name, the name is shown as free text
                    ' instead.
                    If GasouCmb.SelectedIndex < 0 Then
                        GasouCmb.Text = Trim(DGpara.Layer)
                    End If
                Else
                    GasouCmb.Text = Trim(DGpara.Layer)
                End If

                ' LayCmb, DCmb0 and DCmb1 are matched on item data, not text; when no item has the
                ' stored code, the current selection is kept.
                For j = 0 To LayCmb.Items.Count - 1
                    If Compatibility.VB6.GetItemData(LayCmb, j) = DGpara.LNO Then
                        LayCmb.SelectedIndex = j
                        Exit For
                    End If
                Next j

                For j = 0 To DCmb0.Items.Count - 1
                    If Compatibility.VB6.GetItemData(DCmb0, j) = DGpara.LDCode Then
                        DCmb0.SelectedIndex = j
                        Exit For
                    End If
                Next j

                For i = 0 To DCmb1.Items.Count - 1
                    If Compatibility.VB6.GetItemData(DCmb1, i) = DGpara.ChrDcode Then
                        DCmb1.SelectedIndex = i
                        Exit For
                    End If
                Next i
                If Len(Trim(DGpara.Fname)) > 0 Then
                    InDXFTxt.Text = Trim(DGpara.Fname)
                End If
                ' Setting selections and this check box fires the change handlers below, which
                ' write the same values back into DGpara and may raise UpFlg.
                If DGpara.SFLG = 0 Then
                    SBChk.Checked = False
                Else
                    SBChk.Checked = True
                End If
            Else
                ' エラーメッセージ表示
                MsgBox(ResourcesGetString(2375), MsgBoxStyle.OkOnly, ResourcesGetString(8280) & ResourcesGetString(8281))
            End If
        End If
        Exit Sub

ErrorHandler:
	End Sub
	
	''' <summary>
	''' Unlike the other change handlers, this one ignores a negative UpFlg and always sets it to 1.
	''' </summary>
	Private Sub SBChk_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SBChk.CheckedChanged
		' ほふく状態
		If SBChk.Checked = True Then
			DGpara.SFLG = 1
		Else
			DGpara.SFLG = 0
		End If
		UpFlg = 1
End Sub
	
	''' <summary>
	''' Fills Buff(0) with the group code and Buff(1) with the value, both trimmed and upper-cased;
	''' SBuff keeps the untrimmed text of the last line. Returns 0 after a full pair. Reading past
	''' the end of DXFData raises an error, and the handler returns 1 or -1, which ends the callers'
	''' Do While loops.
	''' </summary>
	Private Function DXFRead() As Integer
		
		Dim wc As Byte
		Dim i As Integer
		Dim [Cstr] As String
		Dim lineBytes As New System.Collections.Generic.List(Of Byte)
		'' DXFファイルを１行読み込む。
		'オンエラー&H0でファイルの終わりに達したことを確認
		
		On Error GoTo ErrorHandler
		
		DXFRead = 0
		
		Buff(0) = ""
		Buff(1) = ""
		
		[Cstr] = ""
		i = 0
		
		Do While i < 2
			
			' There is no bounds check: running off the end of the array is how the end of data is
			' reached.
			wc = DXFData(DXFCnt) : DXFCnt = DXFCnt + 1
			
			' Bytes other than CR and LF build the current line. For the code line (i = 0) only
			' ASCII digits are kept, so a padded code such as "  10" becomes "10".
			If wc <> &HD And wc <> &HA Then
                'データ部の空白対応
                If i = 0 AndAlso ((&H30S > wc) Or (wc > &H39S)) Then
                Else
                    lineBytes.Add(wc)
                End If
			Else
				' CR ends a line, and LF ends one unless it follows a CR, so a CR LF pair counts as a
				' single line break.
				If wc <> &HA OrElse DXFCnt < 2 OrElse DXFData(DXFCnt - 2) <> &HD Then
					' Decodes with the system default ANSI code page.
					[Cstr] = System.Text.Encoding.Default.GetString(lineBytes.ToArray())
					SBuff = [Cstr]
                    ' Upper-casing lets callers compare against "SECTION", "ENDSEC" and so on
                    ' whatever the file's case.
                    [Cstr] = UCase(Trim([Cstr]))
					Buff(i) = [Cstr]
					i = i + 1
					[Cstr] = ""
					lineBytes.Clear()
				End If
			End If
		Loop 
		
		Exit Function
		
ErrorHandler: 
        ' The result depends on EOF for file number fid, not on DXFCnt.
        If EOF(fid) Then
			DXFRead = 1
		Else
			DXFRead = -1
		End If
	End Function
	
	''' <summary>
	''' Returns -1 when the file is missing, -2 when it is empty or loading fails, and 0 after
	''' GetAllData has filled DGpara; ParaCmd0_Click treats any nonzero result as failure.
	''' </summary>
	Private Function GParaRead(ByVal fn As String) As Integer
        Dim fhandle As New Common.FileAccessor()

        ' ファイルデータの読込
        On Error GoTo ErrorHandler
        If (Common.FileUtility.GetFileExists(fn) = False) Then
            Return -1
        End If
        If Common.FileUtility.GetFileSize(fn, -1) = 0 Then
            Return -2
        End If
        fhandle.GetAllData(fn, DGpara)
        Return 0
ErrorHandler:
        Return -2
    End Function
	
    ''' <summary>
    ''' Asks before overwriting an existing file. Cancel returns 0 without writing, the same value
    ''' as a successful write; an error returns -2.
    ''' </summary>
    Private Function GParaWrite(ByVal fn As String) As Integer
        Dim fhandle As New Common.FileAccessor()

        ' ファイルデータの書込み
        On Error GoTo ErrorHandler

        GParaWrite = 0
        If (Common.FileUtility.GetFileExists(fn) = True) Then
            If MsgBox(ResourcesGetString(2273) & ResourcesGetString(2861), MsgBoxStyle.OkCancel, ResourcesGetString(2273)) = MsgBoxResult.Cancel Then
                Exit Function
            End If
        End If

        fhandle.PutAllData(fn, DGpara)
        GParaWrite = 0
        Exit Function

ErrorHandler:
        '書込み処理中にエラーになった場合
        Return -2
    End Function
	
	''' <summary>
	''' A negative UpFlg makes these handlers ignore control changes. Otherwise 0 is raised to 1,
	''' and any larger value is kept.
	''' </summary>
	Private Sub GasouCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GasouCmb.SelectedIndexChanged
		If UpFlg < 0 Then Exit Sub
		
		DGpara.Layer = GasouCmb.Text
		If UpFlg = 0 Then UpFlg = 1
	End Sub
	
	''' <summary>
	''' Seeds the dialog from the current path. For an existing file it uses the file's folder and
	''' name, unless the text ends in a backslash. Otherwise it uses the folder whenever GetAttr
	''' reports it as not Normal, as with a directory. Errors resume at the next statement rather
	''' than ending the handler.
	''' </summary>
	Private Sub InDXFCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InDXFCmd.Click
		Dim GetName As String

		' 入力ＤＸＦタイトル読み込み 
        On Error GoTo ErrorHandler
        Dim openFileDialog1 As New Common.DialogUtility.OpenFileDialogEX

        With openFileDialog1
            .Title = ResourcesGetString(8281) + ResourcesGetString(8280)
            .DefaultExt = "DXF"
            .Filter = "AutoCAD(*.dxf)|*.DXF|すべてのファイル(*.*)|*.*"
            .InitialDirectory = Common.FileUtility.GetFilePath(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
            .FileName = ""
            If Len(Trim(InDXFTxt.Text)) > 0 Then
                If Common.FileUtility.GetFileExists(InDXFTxt.Text) Then
                    .InitialDirectory = Common.FileUtility.GetFilePath(InDXFTxt.Text)
                    If Microsoft.VisualBasic.Right(Trim(InDXFTxt.Text), 1) <> "\" Then
                        .FileName = Trim(InDXFTxt.Text)
                    Else
                        .FileName = ""
                    End If
                ElseIf GetAttr(Common.FileUtility.GetFilePath(InDXFTxt.Text)) <> FileAttribute.Normal Then
                    .InitialDirectory = Common.FileUtility.GetFilePath(InDXFTxt.Text)
                End If
            End If

            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            GetName = .FileName
        End With

        If Len(GetName) > 0 Then

            ' Setting the text fires InDXFTxt_TextChanged, which stores the path in DGpara.Fname.
            InDXFTxt.Text = GetName
            If UpFlg = 0 Then UpFlg = 1
        End If
        Exit Sub

ErrorHandler:
        Resume Next
	End Sub

	Private Sub InDXFTxt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InDXFTxt.TextChanged
		If UpFlg < 0 Then Exit Sub
		
		' Empty text is not copied, so clearing the box keeps the previous DGpara.Fname.
		If Len(InDXFTxt.Text) > 0 Then
			DGpara.Fname = InDXFTxt.Text
		End If
		If UpFlg = 0 Then UpFlg = 1
	End Sub
	
	Private Sub LayCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayCmb.SelectedIndexChanged
		If UpFlg < 0 Then Exit Sub
		
		DGpara.LNO = Compatibility.VB6.GetItemData(LayCmb, LayCmb.SelectedIndex)
		If UpFlg = 0 Then UpFlg = 1
	End Sub
	
	Private Sub LayerSetCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerSetCmd.Click
        'レイヤ設定
        If Len(Trim(InDXFTxt.Text)) = 0 Then
            MsgBox("入力するDXFファイルを設定してください！", MsgBoxStyle.OkOnly, ResourcesGetString(8281))
            Exit Sub
        End If

        ' ファイルが存在しない
        If Common.FileUtility.GetFileExists(InDXFTxt.Text) = False Then
            MsgBox("指定されたDXFファイルが存在しません！", MsgBoxStyle.OkOnly, ResourcesGetString(8281))
            Exit Sub
        End If

        ' 空ファイル
        If Common.FileUtility.GetFileSize(InDXFTxt.Text, -1) = 0 Then
            MsgBox("指定されたDXFファイルは中身がありません！", MsgBoxStyle.OkOnly, ResourcesGetString(8281))
            Exit Sub
        End If

		' LayerRead does not reset ErrId or LayerCheck, so they are cleared here. LayerCheck > 0
		' afterwards means DxfTextSet returned empty text for at least one layer name.
		ErrId = 0
		LayerCheck = 0
        LayerRead((InDXFTxt.Text))
        If LayerCheck > 0 Then
            MsgBox(ResourcesGetString(9104), MsgBoxStyle.OkOnly, ResourcesGetString(8281))
        End If
    End Sub
	
	''' <summary>
	''' Scans only the TABLES section, collecting layer names into SunStr through TableRead(0), then
	''' rebuilds GasouCmb from them.
	''' </summary>
	Private Sub LayerRead(ByVal fname As String)
		
		Dim i As Integer
		
		SecId = 0
		DataId = 0
		SunStrCnt = 0
		SunStrMax = 100
		
		' Starts with room for 101 names (indexes 0 to 100); TableRead grows the array in steps of
		' 100.
		ReDim SunStr(SunStrMax)
		
        ReDim DXFData(FileLen(fname))
        DXFSet = FileLen(fname)
		DXFCnt = 0
		
		' A zero-length file exits here with no message and leaves the combo unchanged.
		If DXFSet < 1 Then Exit Sub
		
        DXFData = My.Computer.FileSystem.ReadAllBytes(fname)
		
		Do While DXFRead() = 0
			Select Case SecId
				Case 0 'ファイルのスタート
					' DataId 0 waits for the 0/SECTION pair, and DataId 1 for the following 2/name
					' pair. TABLES goes to TableRead, and any other section goes to OtherRead.
					If DataId = 0 Then
						If Buff(0) = "0" Then
							If Buff(1) = "SECTION" Then
								DataId = 1
							End If
						End If
					ElseIf DataId = 1 Then 
						If Buff(0) = "2" Then
							Select Case Buff(1)
								Case "TABLES"
									SecId = 1
								Case Else
									SecId = 5
							End Select
							DataId = 0
						End If
					End If
				Case 1 'レイヤテーブル
					TableRead(0)
					If ErrId < 0 Then Exit Do
					
				Case Else
					
					' Once names have been collected, the first non-TABLES section ends the scan.
					' For example, after TABLES has ended, the BLOCKS pair sets SecId to 5, and
					' the next pair exits here.
					If SunStrCnt > 0 Then Exit Do
					' その他の情報の読み込み
					OtherRead()
					If ErrId < 0 Then Exit Do
			End Select
		Loop 
		
		If ErrId < 0 Then Exit Sub
		
		' The resource 8299 entry is always appended after the collected names.
		If SunStrCnt > 0 Then
			
			' コンボのアイテムを一旦全部消す
			GasouCmb.Items.Clear()
			' 新しいアイテムを取得して、コンボに追加
			For i = 0 To SunStrCnt - 1
				If Len(SunStr(i)) > 0 Then
					GasouCmb.Items.Add((SunStr(i)))
				End If
			Next i
			GasouCmb.Items.Add((ResourcesGetString(8299)))
			
            MsgBox("レイヤ名を設定しました", MsgBoxStyle.OkOnly, ResourcesGetString(8280) + ResourcesGetString(8281))
		Else
            MsgBox("DXFファイルが正しくありません！", MsgBoxStyle.OkOnly, ResourcesGetString(8281))
		End If
		
	End Sub
	
    ''' <summary>
    ''' If DFlg is odd, first clears flg on the existing TF_DT records of layer LNoGai and writes
    ''' each record back to the active board file. It then registers the layer with the layer
    ''' manager lists and parses the whole DXF, passing each pair to a section reader by SecId.
    ''' </summary>
    Private Sub ReadMain(ByVal fname As String)
        '１レイヤのＤＸＦファイルを読み込む
        Dim i As Single

        ' データオンの位置を求める
        If DFlg > 0 Then
            If (DFlg Mod 2) > 0 Then
                Dim TM As Single
                Dim SA As Single
                SA = -1
                TM = -1
                i = TF_IX(LNoGai).SP
                Do While i < TF_IX(LNoGai).EP
                    TFDT = TF_DT(i)
                    If TFDT.flg > 0 Then
                        If TFDT.IID <> &H9 Then
                            TFDT.flg = 0
                            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt.SetAt(i, TFDT)
                            If TM < 0 Then TM = i
                            SA = i
                            i = i + 1
                        Else
                            ' A record with IID &H9 sends the index to TFDT.R(0), so the loop only
                            ' moves forward if R(0) lies beyond i.
                            i = TFDT.R(0)
                        End If
                    Else
                        i = i + 1
                    End If
                Loop
            End If
        End If

        ''レイヤリスト追加 (レイヤマネージャで表示されるレイヤリスト情報)
        LayerDatas.Add(New LayerData(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(LNoGai, FILE_LYOUT.LAY_Zno), LNoGai, System.Drawing.ColorTranslator.FromOle(TF_IX(LNoGai).L_COL)))
        ''レイヤマネージャー表示用リスト追加

        MIRACLE_1.LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {LayerDatas.Count - 1, 0, "Color"}))
        If MIRACLE_1._lay_lay.Checked Then
            MIRACLE_1.LL_to_LayerMode()
        End If

        ' ＤＸＦファイル読み込み

        SecId = 0 'セクションＩＤ
        ' All section-reader state is reset so that nothing from a previous file carries into this
        ' parse.
        DataId = 0 'データＩＤ
        GasoFlg(0) = 0
        GasoFlg(1) = 0
        ErrId = 0
        SkipId = 0
        bid = 0 '最大ブロックＩＤ
        DO_ST(1) = -1
        DO_ST(2) = -1
        DO_EN(1) = -1
        DO_EN(2) = -1
        Lid = "" '現在処理しているレイヤＩＤ
        BlkId = -1 '現在処理しているブロックＩＤ
        BlkX = 0 '現在処理しているブロックのX座標
        BlkY = 0 'Ｙ座標
        LimitOff = 0

        ReDim DXFData(FileLen(fname))
        DXFSet = FileLen(fname)
        DXFCnt = 0

        If DXFSet < 1 Then Exit Sub
        DXFData = My.Computer.FileSystem.ReadAllBytes(fname)


        Do While DXFRead() = 0
            Select Case SecId
                Case 0 'ファイルのスタート
                    ' A 0/EOF pair outside any section ends parsing. A 2/name pair selects the
                    ' reader, and BLOCKS calls BlockInit before the first block pair arrives.
                    If DataId = 0 Then
                        If Buff(0) = "0" Then
                            If Buff(1) = "EOF" Then
                                Exit Do
                            End If
                            If Buff(1) = "SECTION" Then
                                DataId = 1
                            End If
                        End If
                    ElseIf DataId = 1 Then
                        If Buff(0) = "2" Then
                            Select Case Buff(1)
                                Case "HEADER"
                                    SecId = 1
                                Case "TABLES"
                                    SecId = 2
                                Case "BLOCKS"
                                    SecId = 3
                                    'ブロック情報の初期化
                                    BlockInit()
                                Case "ENTITIES"
                                    SecId = 4
                                Case Else
                                    SecId = 5
                            End Select
                            DataId = 0
                        End If
                    End If
                Case 1 'ヘッダー
                    HeaderRead()
                    If ErrId < 0 Then Exit Do

                Case 2 'テーブル
                    TableRead(1)
                    If ErrId < 0 Then Exit Do

                Case 3 'ブロック
                    BlockRead()
                    If ErrId < 0 Then Exit Do

                Case 4 'エンティティ
                    EntityRead()
                    If ErrId < 0 Then Exit Do
                Case Else
                    ' その他の情報の読み込み
                    OtherRead()
                    If ErrId < 0 Then Exit Do

            End Select
        Loop

        If ErrId < 0 Then Exit Sub

        Exit Sub

    End Sub
	
	''' <summary>
	''' Takes one pair per call. DataId records which header variable's values come next: 1 for
	''' $ACADVER (group 1 into Version), 2 for $EXTMIN and 3 for $EXTMAX. On ENDSEC the extents are
	''' copied out and SecId returns to 0.
	''' </summary>
	Private Sub HeaderRead()
		
		' ヘッダー情報の読み込み
		
		On Error GoTo ErrorHandler
		
		If Buff(0) = "0" And Buff(1) = "ENDSEC" Then
			DxfMinX = bi
			DxfMinY = ay
			DxfMaxX = az
			DxfMaxY = bb
			' A zero-width or zero-height extent, for example when both extents stay 0, is
			' replaced by the range -32767 to 32767.
			If DxfMinX = DxfMaxX Or DxfMinY = DxfMaxY Then
				DxfMinX = -32767
				DxfMinY = -32767
				DxfMaxX = 32767
				DxfMaxY = 32767
			End If
			SecId = 0
			DataId = 0
		Else
			If DataId = 0 Then
				If Buff(0) = "9" And Buff(1) = "$ACADVER" Then
					DataId = 1
					bi = 0
					ay = 0
					az = 0
					bb = 0
					bc = 0
					bd = 0
					be = 0
					bh = 0
				ElseIf Buff(0) = "9" And Buff(1) = "$EXTMIN" Then 
					DataId = 2
				ElseIf Buff(0) = "9" And Buff(1) = "$EXTMAX" Then 
					DataId = 3
				End If
			ElseIf DataId = 1 Then 
				If Buff(0) = "1" Then
					Version = Buff(1)
					DataId = 0
				End If
			ElseIf DataId = 2 Then 
				If Buff(0) = "10" Then 
					' Minimum values are forced into -32767 up to just below 32767: 120.5 stays,
					' while 40000 and -50000 both become -32767. Group 20 ends the variable, so
					' any Z value is ignored.
					If CSng(Buff(1)) < 32767 Then
						bi = CSng(Buff(1))
					Else
						bi = -32767
					End If
					If bi < -32767 Then
						bi = -32767
					End If
				ElseIf Buff(0) = "20" Then 
					If CSng(Buff(1)) < 32767 Then
						ay = CSng(Buff(1))
					Else
						ay = -32767
					End If
					If ay < -32767 Then
						ay = -32767
					End If
					DataId = 0
				End If
			ElseIf DataId = 3 Then 
				If Buff(0) = "10" Then
					' Maximum values mirror the minimum rule: any value at or below -32767, or
					' above 32767, becomes 32767.
					If CSng(Buff(1)) > -32767 Then
						az = CSng(Buff(1))
					Else
						az = 32767
					End If
					If az > 32767 Then
						az = 32767
					End If
				ElseIf Buff(0) = "20" Then 
					If CSng(Buff(1)) > -32767 Then
						bb = CSng(Buff(1))
					Else
						bb = 32767
					End If
					If bb > 32767 Then
						bb = 32767
					End If
					DataId = 0
				End If
			End If
		End If
		
		Exit Sub
		
ErrorHandler: 
		
		' Reached when CSng fails on a non-numeric value; ErrId -1 stops the caller's loop.
		ErrId = - 1
		ModId = 101
	End Sub
	
	''' <summary>
	''' With flg 0 (LayerRead), collects layer names into SunStr. With flg 1 (ReadMain), checks that
	''' the chosen layer GasoGai exists. DataId is 0 outside a TABLE, 1 inside it, and 2 after a
	''' LAYER entry until its group 2 name arrives.
	''' </summary>
	Private Sub TableRead(ByVal flg As Integer)
		
		' テーブルの読み込み
		
		On Error GoTo ErrorHandler
		
		
		If Buff(0) = "0" And Buff(1) = "ENDSEC" Then
			SecId = 0
			DataId = 0
			SkipId = 0
			' In ReadMain mode, leaving TABLES without finding GasoGai sets ErrId -10, which stops
			' ReadMain.
			If flg = 1 Then
				If GasoFlg(0) = 0 Then
					ErrId = - 10
				End If
			End If
			Exit Sub
		Else
			If DataId = 0 Then
				If Buff(0) = "0" And Buff(1) = "TABLE" Then
					DataId = 1
				End If
			Else
				Dim DxfWk As String
				
				If Buff(0) = "0" And Buff(1) = "ENDTAB" Then
					DataId = 0
				ElseIf Buff(0) = "0" And Buff(1) = "LAYER" Then 
					DataId = 2
				ElseIf DataId = 2 AndAlso Buff(0) = "2" Then 
					DataId = 1
					If flg = 1 Then
						If GasoFlg(0) = 0 Then
							' When GasoGai is the resource 8299 entry, the first layer matches.
							' After GasoFlg(0) is set, each further name only goes through
							' DxfTextSet to update LayerCheck.
							If Trim(GasoGai) <> ResourcesGetString(8299) Then
								If Buff(1) = Trim(GasoGai) Then
									GasoFlg(0) = 1
								End If
							Else
								GasoFlg(0) = 1
								DxfWk = DxfTextSet(Buff(1))
								If Len(DxfWk) = 0 Then
									If LayerCheck = 0 Then
										LayerCheck = 1
									End If
								End If
							End If
							Exit Sub
						Else
							DxfWk = DxfTextSet(Buff(1))
							If Len(DxfWk) = 0 Then
								If LayerCheck = 0 Then
									LayerCheck = 1
								End If
							End If
							Exit Sub
						End If
					Else
						
						' テーブル内の文字の取得
						If SunStrCnt >= SunStrMax Then
							SunStrMax = SunStrMax + 100
							ReDim Preserve SunStr(SunStrMax)
						End If
						DxfWk = DxfTextSet(Buff(1))
						' An empty DxfTextSet result is not stored; it only flags LayerCheck,
						' which makes LayerSetCmd_Click show a warning.
						If Len(DxfWk) > 0 Then
							SunStr(SunStrCnt) = DxfWk
							SunStrCnt = SunStrCnt + 1
						Else
							If LayerCheck = 0 Then
								LayerCheck = 1
							End If
						End If
						Exit Sub
					End If
				End If
			End If
		End If
		
		Exit Sub
		
ErrorHandler: 
		
		ErrId = - 1
		ModId = 102
	End Sub
End Class
