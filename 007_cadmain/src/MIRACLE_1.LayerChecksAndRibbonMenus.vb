' Collects board features into size-filtered check lists, keeps named sets of layer-list
' visibility, and handles ribbon and menu commands for the main form. HW_Check_rl and LW_Check
' walk display-list records in TF_DT by the start and end indexes stored in TF_IX. Each record
' passes through CheckSGN and a size range widened by 0.0001, and every hit becomes a row in a
' check table. LW_Check stores that table as a CheckData in LayerDatas, and the LayerList row
' keeps its index, which LayerList_SelectedIndexChanged reads back. LDLDatas and the cmb_ldllist
' items are kept parallel by index, and most menu handlers forward to existing click handlers by
' caption text.
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Class MIRACLE_1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends hit rows to CheckTbl for pads (typ 13) and unit members (typ 17) whose land size
    ''' lies in range. For each file reference (typ 23) it makes the referenced file active,
    ''' recurses into it with cid 0 and csp set to the reference index, then restores the previous
    ''' file. Rows from nested files therefore carry the reference index that led to them. The first
    ''' row element is 0 for a direct record, or 1 for a unit member, whose member index L fills the
    ''' fourth and fifth elements.
    ''' </summary>
    Public Sub HW_Check_rl(ByRef CheckTbl As List(Of RP0_TBL_MODULE.RP0_TBL), ByVal ListName As String, ByVal MinSize As Double, ByVal MaxSize As Double, ByVal SigType As Integer, ByVal cid As Integer, ByVal csp As Integer)

        Dim I, J, K As Integer
        Dim StkData As S_TBL_MODULE.S_TBL
        Dim FileName, NowFileName As String
        StkData.Initialize()

        For K = 1 To 274

            ' And binds tighter than Or, so this reads (K > 255 And K < 270) Or flg = 0. K = 260
            ' is always skipped, while K = 270 is scanned if its flag is set.
            If K > 255 And K < 270 Or TF_IX(K).flg = 0 Then Continue For

            I = TF_IX(K).SP

            ' SP is inclusive and EP exclusive.
            Do While I < TF_IX(K).EP

                'データセット
                TFDT = TF_DT(I)

                'データタイプ判定
                Select Case TFDT.flg
                    ' Only records with flg 1 are examined; any other value falls through to the
                    ' increment.
                    Case 1

                        Select Case TFDT.IID

                            Case 9
                                ' An IID 9 record is a jump: R(0) holds the next record index, and
                                ' Continue Do skips the increment so the scan resumes exactly
                                ' there.
                                I = CInt(TFDT.R(0))
                                Continue Do

                            Case Else


                                'チェック対象の属性か調べる
                                If CheckSGN(TFDT, SigType) = False Then I += 1 : Continue Do

                                Select Case TFDT.typ

                                    ' Types 11 and 12 are matched here so that they add no row.
                                    Case 11, 12

                                    ' The stack entry's DC7 selects the aperture whose land size
                                    ' is tested. Widening the limits by 0.0001 turns MinSize 0.3
                                    ' and MaxSize 0.5 into 0.2999 to 0.5001, so sizes stored with
                                    ' rounding error at a limit still match.
                                    Case 13


                                        'スタックから素材のサイズを取り出す
                                        DataSet.ActiveBoardFile.Stack.TryGetValue(TFDT.DCD, StkData)

                                        'サイズ条件に合わなければ次のデータへ
                                        If Not Range(DataSet.ActiveBoardFile.Apt.GetLandSize(StkData.DC7), MinSize - 0.0001, MaxSize + 0.0001) Then Exit Select

                                        'データ追加

                                        CheckTbl.Add(New RP0_TBL_MODULE.RP0_TBL({0, I, I, 0, 0, cid, csp}))


                                    ' Only MENU_SEPA2 and MENU_CONDC units are expanded. R(7)
                                    ' indexes BF_IX, and J picks range 0 for MENU_SEPA2 or range 1
                                    ' for MENU_CONDC.
                                    Case 17
                                        'ユニット
                                        If TFDT.IID <> MENU_SEPA2 And TFDT.IID <> MENU_CONDC Then Exit Select

                                        BFIX = BF_IX(TFDT.R(7))
                                        J = IIf(TFDT.IID = MENU_SEPA2, 0, 1)

                                        For L As Integer = BFIX.SP(J) To BFIX.EP(J) - 1

                                            BTFDT = BTF_DT(L)

                                            ' Only active MENU_PROP members of the unit are
                                            ' size-checked.
                                            If BTFDT.flg > 0 And BTFDT.typ = MENU_PROP Then

                                                DataSet.ActiveBoardFile.Stack.TryGetValue(BTFDT.DCD, StkData)

                                                'サイズ条件に合わなければ次のデータへ
                                                If Range(DataSet.ActiveBoardFile.Apt.GetLandSize(StkData.DC7), MinSize - 0.0001, MaxSize + 0.0001) Then
                                                    'データ追加
                                                    CheckTbl.Add(New RP0_TBL_MODULE.RP0_TBL({1, I, I, L, L, cid, csp}))
                                                End If


                                            End If

                                        Next

                                    Case 23

                                        ' The current file name is captured before switching, so
                                        ' it can be restored after the recursive call.
                                        NowFileName = DataSet.ActiveBoardFile.Name
                                        If TFDT.flg = 0 Then Exit Select
                                        If TFDT.IID = MENU_PROP Then
                                            ' R7 indexes the child list, and the child's Source
                                            ' may be relative, so it is resolved against the
                                            ' current board file's name.
                                            FileName = DataSet.ActiveBoardFile.CLD.GetAt(TFDT.R7).Source

                                            '相対パスを絶対パスへ変換する
                                            FileName = GetAbsoluteUri(NowFileName, FileName)

                                            ' The recursive call reads Stack and Apt through
                                            ' DataSet.ActiveBoardFile, so the child must be made
                                            ' active first.
                                            DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(FileName)



                                            '再帰呼び出し
                                            HW_Check_rl(CheckTbl, ListName, MinSize, MaxSize, SigType, 0, TFDT.R7)

                                            ' Restoring the parent file makes Stack and Apt
                                            ' lookups for the remaining records of this loop use
                                            ' the parent again.
                                            DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(NowFileName)

                                        End If

                                End Select


                        End Select

                End Select

                'ディスプレイリスト次レコードへ
                I += 1

            Loop

        Next

    End Sub

    ''' <summary>
    ''' Builds a check table of solids (typ 1) whose DC code size is in range on the given layers,
    ''' then stores it as a layer CheckData. TargetLay must hold at least one numeric string: each
    ''' entry goes through CInt, and TargetLay(0) names the layer of the stored entry.
    ''' </summary>
    Public Sub LW_Check(ByVal ListName As String, ByVal Index As Integer, ByVal MinSize As Double, ByVal MaxSize As Double, ByVal SigType As Integer, ByVal TargetLay() As String)

        Dim I, K As Integer
        Dim CheckTbl As List(Of RP0_TBL_MODULE.RP0_TBL) = New List(Of RP0_TBL_MODULE.RP0_TBL)

        For Each cK2 As String In TargetLay
            K = CInt(cK2)

            'データセット

            I = TF_IX(K).SP

            Do While I < TF_IX(K).EP

                'データセット
                TFDT = TF_DT(I)

                'データタイプ判定
                Select Case TFDT.flg
                    ' Records with flg 0 are stepped over.
                    Case 0

                        I += 1

                    Case Else

                        Select Case TFDT.IID

                            Case 9
                                I = CInt(TFDT.R0)

                            Case Else


                                'チェック対象の属性か調べる
                                If CheckSGN(TFDT, SigType) = False Then I += 1 : Continue Do

                                Select Case TFDT.typ

                                    ' Rows from this pass have cid and csp of -1, since they never
                                    ' come from a referenced file.
                                    Case 1

                                        'ソリッドのDCコードサイズが指定の範囲内か
                                        If Range(Get_DC_Size(TFDT.DCD), MinSize - 0.0001, MaxSize + 0.0001) Then

                                            'データ追加
                                            CheckTbl.Add(New RP0_TBL_MODULE.RP0_TBL({0, I, I + 1, 0, 0, -1, -1}))

                                        End If

                                End Select

                                I += 1

                        End Select

                End Select


            Loop

        Next


        'layerview以外の部品も表示されていた場合の処理
        'CASE 2でチェックできないタイプの部品も・・・

        I = TF_IX(273).SP

        ' Index 273 is scanned again, keeping only records whose layer is among TargetLay. The
        ' comparison is by text, so L = 5 matches "5" but not "05".
        Do While I < TF_IX(273).EP



            'データセット
            TFDT = TF_DT(I)

            'データタイプ判定
            Select Case TFDT.flg
                Case 0

                    I += 1

                Case Else

                    Select Case TFDT.IID

                        Case 9
                            I = CInt(TFDT.R0)

                        Case Else


                            'チェック対象の属性か調べる
                            If CheckSGN(TFDT, SigType) = False Then I += 1 : Continue Do

                            'レイヤーを調べる
                            If Not TargetLay.Contains(CStr(TFDT.L)) Then I += 1 : Continue Do

                            Select Case TFDT.typ

                                Case 1

                                    'サイズ条件に合わなければ次のデータへ
                                    If Range(Get_DC_Size(TFDT.DCD), MinSize - 0.0001, MaxSize + 0.0001) Then

                                        CheckTbl.Add(New RP0_TBL_MODULE.RP0_TBL({0, I, I, 0, 0, -1, -1}))

                                    End If

                                ' A MENU_PROP record here adds no row; it only breaks into an
                                ' attached debugger.
                                Case MENU_PROP

                                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

                            End Select

                            I += 1

                    End Select

            End Select

        Loop

        ' Index -1 appends a new entry colored white; any other Index replaces that entry in
        ' place.
        If Index = -1 Then

            LayerDatas.Add(New CheckData(ListName, LayerListData.LayerType.レイヤー, SigType, TargetLay(0), MinSize, MaxSize, CheckTbl.ToArray, Color.White))

            ' The first column holds the index of the new LayerDatas entry, not the row count,
            ' which expanded connect groups raise. LayerList_SelectedIndexChanged reads it back.
            LayerList.Items.Add(New ListViewItem(New String() {LayerDatas.Count - 1, 0, "Color"}))

        Else

            ' The replaced entry keeps its color, and the LayerList row is left as is because its
            ' first column already holds Index.
            LayerDatas(Index) = New CheckData(ListName, LayerListData.LayerType.レイヤー, SigType, TargetLay(0), MinSize, MaxSize, CheckTbl.ToArray, LayerDatas(Index).Color)


        End If

        ' The layer-list mode is refreshed after LayerDatas changes.
        LL_to_LayerMode()

    End Sub

    ''' <summary>
    ''' Returns whether a record's SGN belongs to the signal class chosen by Type. Type 1 rejects
    ''' SGN 1 or SGN in MENU_VIEW3_2..39, and Type 3 accepts exactly those. Type 2 rejects SGN 2 or
    ''' 40..69, and Type 4 accepts exactly those. For SGN 45, Types 1 and 4 pass and Types 2 and 3
    ''' fail. Type 0 and any unlisted Type pass every record.
    ''' </summary>
    Public Function CheckSGN(ByVal td As TFDATA_MODULE.TFDATA, ByVal Type As Integer) As Boolean

        Select Case Type
            Case 0
                'total
                Return True

            Case 1
                'all wire
                If td.SGN = 1 Or Range(td.SGN, MENU_VIEW3_2, 39) Then Return False Else Return True
            Case 2
                'power
                If td.SGN = 2 Or Range(td.SGN, 40, 69) Then Return False Else Return True

            Case 3
                If td.SGN = 1 Or Range(td.SGN, MENU_VIEW3_2, 39) Then Return True Else Return False

            Case 4
                If td.SGN = 2 Or Range(td.SGN, 40, 69) Then Return True Else Return False

            Case Else
                Return True

        End Select

    End Function

    Private Sub _ll_CheckMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_CheckMode.Click

        WindowShow(frmCheckMode, Me)

    End Sub

    ''' <summary>
    ''' Applies the chosen saved set: all layer-type entries are hidden, then those listed in the
    ''' set are shown and the picture is redrawn.
    ''' </summary>
    Private Sub cmb_ldllist_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ldllist.DropDownClosed

        Dim I, J, wint As Integer

        wint = cmb_ldllist.SelectedIndex

        If wint = -1 Then Exit Sub

        For I = 0 To LayerDatas.Count - 1
            ' Entries of other types keep their current view state.
            If LayerDatas(I).Type = LayerListData.LayerType.レイヤー Then LayerDatas(I).SetView(False)

        Next I

        For Each J In LDLDatas.Item(wint).List

            ' Stored indexes past the end of LayerDatas are skipped, so a set saved before the
            ' list shrank still applies.
            If LayerDatas.Count > J Then LayerDatas(J).SetView(True)

        Next

        LayerList.Refresh()

        LL_to_LayerMode()

        ' The source-redraw flag is set before RefreshPicture so the picture is rebuilt, not just
        ' repainted.
        work_dw.RP_SourceReDraw = True

        work_dw.RefreshPicture(0, True)

    End Sub

    Private Sub btn_ldladd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ldladd.Click

        Dim wstr As String
        Dim wldl As LDL_List
        Dim wint As Integer


        ' InputBox returns an empty string both on Cancel and on an empty name, and either case
        ' ends here.
        wstr = InputBox("現在の表示状態をリストに追加します。" & vbCrLf & "追加する名前を入力してください。")

        If wstr = "" Then Exit Sub

        wldl = New LDL_List(wstr)

        ' The set stores the LayerDatas indexes of entries visible now. Selecting it below does
        ' not reapply it, since that happens only in DropDownClosed.
        For wint = 0 To LayerDatas.Count - 1

            If LayerDatas(wint).View Then
                wldl.Add(wint)
            End If

        Next wint

        LDLDatas.Add(wldl)

        cmb_ldllist.Items.Add(wldl.Name)

        cmb_ldllist.SelectedIndex = cmb_ldllist.Items.Count - 1

    End Sub

    Private Sub btn_ldldel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ldldel.Click

        Dim wint As Integer

        If MsgBox("現在選択されているリストを削除します。", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            wint = cmb_ldllist.SelectedIndex

            If wint = -1 Then Exit Sub

            ' Removing at the same index from LDLDatas and the combo keeps the two collections
            ' parallel.
            LDLDatas.RemoveAt(wint)

            cmb_ldllist.Items.RemoveAt(wint)

            If cmb_ldllist.Items.Count > 0 Then cmb_ldllist.SelectedIndex = 0

        End If

    End Sub

    Private Sub LayerList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerList.SelectedIndexChanged

        '=================================================
        '実行レイヤーはここでセット
        '=================================================
        If LayerList.SelectedItems.Count < 1 Then
            ACT_SOU_NO = -1
        Else
            ' The first column's text is an index into LayerDatas, written by LW_Check.
            Dim ld = LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text))
            Select Case ld.Type
                Case LayerListData.LayerType.レイヤー
                    ' Only a layer-type entry sets the active layer number; with no selection, or
                    ' any other type, ACT_SOU_NO is -1.
                    ACT_SOU_NO = CType(ld, LayerData).LayerNo
                Case Else
                    ACT_SOU_NO = -1
            End Select
        End If
        '=================================================

        If SearchEqual(CInt(DSigCol), {3, 7}) Then

            work_dw.RP_SourceReDraw = True

            work_dw.RefreshPicture(0, True)

        End If


    End Sub

    Private Sub BH_T2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BH_T2.CheckedChanged

        ' BH_T2 mirrors its state into BH_T.
        BH_T.Checked = BH_T2.Checked

    End Sub

    Private Sub BH_B2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BH_B2.CheckedChanged

        ' BH_B2 mirrors its state into BH_B.
        BH_B.Checked = BH_B2.Checked

    End Sub

    Private Sub sldRef2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sldRef2.ValueChanged

        ' sldRef2 mirrors its value into sldRef.
        sldRef.Value = sldRef2.Value

    End Sub

    Private Sub tss_llchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tss_llchange.Click


        ' Junction 1 goes to _lay_normal, 0 to _lay_lay, and 2 to _lay_list; any other value does
        ' nothing.
        Select Case Viewer_Datas.Junction
            Case 1
                _lay_Click(_lay_normal, New System.EventArgs)

            Case 0
                _lay_Click(_lay_lay, New System.EventArgs)
            Case 2
                _lay_Click(_lay_list, New System.EventArgs)
        End Select

    End Sub

    Private Sub _a5_comp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a5_comp.Click

        ' Mini form 99 is unloaded and menu code 211 is shown before frmCmp opens.
        UNLOAD_MINI_FORM(99)

        MENU_code = 211

        MENU_NAME_DISP()

        WindowShow(frmCmp, Me)

    End Sub

    Private Sub ChengeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChengeToolStripMenuItem.Click

        menu_Swich(0)

    End Sub

    ''' <summary>
    ''' Index 0 shows the ribbon and hides the classic menu, toolbar and ue; any other value does
    ''' the reverse.
    ''' </summary>
    Public Sub menu_Swich(ByRef index As Integer)

        '0でリボンへ変更 1で通常メニューへ

        If index = 0 Then

            Me.MainMenuTab.Visible = True

            Me.MainMenu1.Visible = False

            Me.ue.Visible = False

            Me.tbrButton.Visible = False

            VisibleFREEMenu()

            Me.pnl_NetDisp.Visible = True

            ' In ribbon mode the layer-list switch panel takes the place of cmdJunction.
            Me.pnl_LayListChenge.Top = Me.cmdJunction.Top

            Me.pnl_LayListChenge.Left = Me.cmdJunction.Left

            Me.pnl_LayListChenge.Visible = True

        Else

            Me.MainMenuTab.Visible = False

            Me.MainMenu1.Visible = True

            Me.ue.Visible = True

            Me.tbrButton.Visible = True

            VisibleFREEMenu()

            Me.pnl_NetDisp.Visible = False

            Me.pnl_LayListChenge.Visible = False

        End If

    End Sub


    ''' <summary>
    ''' Dispatches on the caption of the clicked item, read late-bound. A caption must match one of
    ''' these strings exactly, and an unmatched caption does nothing.
    ''' </summary>
    Public Sub InputMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iy As Short
        Dim Q As String
        Dim C1, C2 As Single
        Select Case sender.text

            Case "ガーバー"

                Me.a1_Click(a1(60), New System.EventArgs)

            Case "ODB++"

                ' With M_USER_SW = 1, ODB++ import is refused.
                If M_USER_SW = 1 Then
                    M_USER_ERR()
                    Exit Sub
                End If
                Q = "ODB-IN" : C1 = -1 : C2 = -1 : Call JOURNAL_PUT(Q, C1, C2)

                UNLOAD_MINI_FORM(99)

                ' The save prompt appears only when Surface has unsaved updates, PROTECT_K_SW is
                ' set and USER_NO is below 2. A reply of 6 (Yes) sets and saves the current data
                ' before import.
                If TFDT_UPDATE_SW(Surface) > 0 And License.PROTECT_K_SW > 0 And
                  USER_NO < 2 Then
                    iy = MsgBox(ResourcesGetString(9901), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, ResourcesGetString(2862))
                    If iy = 6 Then
                        Call CF_TFDT_SET(0, iy)
                        Call PCB_SAVE(0, " ")
                    End If

                End If

                Call CF_TASK_END()

                MENU_code = 208

                ' Menus stay locked while the modal dialog is open, and the view is switched to
                ' layer form before they are unlocked.
                Call MENU_LOCK_ON()

                ODBIn.ShowDialog(Me)

                'レイヤー形式へ
                _lay_Click(_lay_lay, New System.EventArgs)

                Call MENU_LOCK_OFF()

            Case "マウント"

                Me.a1_Click(a1(67), New System.EventArgs)

            Case "DXF"

                Me.a1_Click(a1(70), New System.EventArgs)

            Case "NC"

                Me.a1_Click(a1(40), New System.EventArgs)

            Case "ネット"

                SetMousePointer(Cursors.Arrow)

                ' In user mode the net list opens only when NETS(0).X is positive; otherwise the
                ' user-mode error is shown.
                If M_USER_SW = 1 Then
                    'User Mode

                    If NETS(0).X > 0 Then
                        WindowShow(NETF_LIST, Me)
                    Else
                        Call M_USER_ERR()
                    End If

                Else


                    Call UNLOAD_MINI_FORM(99)

                    '--------------------------------------------
                    Q = ResourcesGetString(2188) : C1 = -1 : C2 = -1 : Call JOURNAL_PUT(Q, C1, C2)
                    '--------------------------------------------

                    MENU_code = 56

                    Call MENU_NAME_DISP()

                    Call MSG_DISP(999)

                    Call CMAIN_TO_NET(0)
                End If


            Case "デザインファイル"

                Me.a1_Click(a1(50), New System.EventArgs)

            Case "PWS"
                Me.a1_Click(a1(30), New System.EventArgs)

            Case "BDデータ"
                Me.a1_Click(a1(35), New System.EventArgs)

            Case "ALG"
                Me.a1_Click(a1(54), New System.EventArgs)

        End Select

    End Sub

    Public Sub OutputMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Only ODB++, mount and DXF lead to an action; the Gerber case is matched but does
        ' nothing.
        Select Case sender.text

            Case "ガーバー"

            Case "ODB++"
                ODBOut.ShowDialog(Me)

            Case "マウント"
                Me.a1_Click(a1(68), New System.EventArgs)

            Case "DXF"

                Me.a1_Click(a1(71), New System.EventArgs)

        End Select

    End Sub

    Public Sub PrintMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case sender.text

            ' The whole-screen image print maps to PRI(0), and continuous print maps to PRI(2).
            Case "全体画面イメージ印刷"

                Me.PRI_Click(PRI(0), New System.EventArgs)

            Case "連続印刷"

                Me.PRI_Click(PRI(2), New System.EventArgs)

        End Select

    End Sub

    ''' <summary>
    ''' The three layer buttons map to the list, normal and layer views.
    ''' </summary>
    Private Sub _btnLay0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnLay_0.Click

        _lay_Click(_lay_list, New System.EventArgs)

    End Sub

    Private Sub _btnLay1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnLay_1.Click

        _lay_Click(_lay_normal, New System.EventArgs)

    End Sub

    Private Sub _btnLay2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnLay_2.Click

        _lay_Click(_lay_lay, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Shows the Extension menu's items as a context menu at ContextMenuPosition. It then makes
    ''' that strip the menu item's drop-down, so the items stay reachable from the menu.
    ''' </summary>
    Public Sub ExtensionMenu_View()

        Dim CS As New ContextMenuStrip
        Dim OldCS As ContextMenuStrip = Me.ContextMenuStrip
        Dim OldDD As ToolStripDropDown

        OTSItem = Me.ToolStripMenuItem_Extension
        OldDD = OTSItem.DropDown

        Me.ContextMenuStrip = CS
        ' The old strip is disposed only when it is not the drop-down the extension item still
        ' uses.
        If OldCS IsNot Nothing AndAlso OldCS IsNot OldDD Then OldCS.Dispose()

        ' Items are copied out first because AddRange moves each item from its current owner,
        ' which empties DropDownItems while it is being read.
        ReDim TSItem(OTSItem.DropDownItems.Count - 1)
        OTSItem.DropDownItems.CopyTo(TSItem, 0)
        Me.ContextMenuStrip.Items.AddRange(TSItem)

        Me.ContextMenuStrip.Show(ContextMenuPosition)

        OTSItem.DropDown = Me.ContextMenuStrip
        ' The previous drop-down is disposed once it has been replaced, unless it is the same
        ' object.
        If OldDD IsNot Nothing AndAlso OldDD IsNot Me.ContextMenuStrip Then OldDD.Dispose()

        CS = New ContextMenuStrip
        ' A fresh, empty strip becomes the form's context menu, so a right-click on the form no
        ' longer shows the extension items.
        Me.ContextMenuStrip = CS

    End Sub

End Class
