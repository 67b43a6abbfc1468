' Handles the owner-drawn layer list on the main form. It paints each row, acts on clicks that
' toggle visibility, colour or group expansion, lets the user drag rows into a new order, and runs
' the context-menu commands that add, delete, rename, show or inspect entries. Each row's first
' sub-item is an index into LayerDatas; its second is a 1-based child index into an LDL_CONNECT
' entry's Items, or 0 for a top-level row. MouseDown arms a drag, MouseMove starts it once the
' pointer reaches another row, DragOver places the insertion mark and DragDrop moves the row, with
' MouseUp and the end of DoDragDrop clearing the shared DragData. Most edits end by calling
' LL_to_LayerMode, and those that change visibility, colour or order also set
' work_dw.RP_SourceReDraw and call RefreshPicture.
Imports DataSetLibrary.FilePackage

Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

    'DRAG & DROP システム

    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LayerList.DragDrop
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem)) Then
            Dim Pt As ListViewHitTestInfo
            Dim I As Integer
            Dim DropItem As ListViewItem
            Pt = LayerList.HitTest(LayerList.PointToClient(New Point(e.X, e.Y)))
            I = LayerList.InsertionMark.Index
            DropItem = CType(e.Data.GetData(GetType(System.Windows.Forms.ListViewItem)), System.Windows.Forms.ListViewItem)
            If LayerList.InsertionMark.AppearsAfterItem Then
                I += 1
            End If
            LayerList.Items.Insert(I, DropItem.Clone)
            LayerList.Items.Remove(DropItem)
            'LIST MODEに置き換える
            LL_to_LayerMode()
            ' RP_SourceReDraw is set before RefreshPicture on every path here that changes what is
            ' drawn; the view, colour, solo and show-all handlers use the same pair.
            work_dw.RP_SourceReDraw = True
            work_dw.RefreshPicture(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Only a ListViewItem payload, as passed by DoDragDrop in MouseMove, is accepted, and always
    ''' as a move; any other data is refused.
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LayerList.DragEnter
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Headers keep the system look; only the cells are custom-painted, in DrawSubItem.
    ''' </summary>
    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles LayerList.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Paints one cell. The entry comes from LayerDatas at the row's first sub-item, and a non-zero
    ''' second sub-item selects a child of that LDL_CONNECT entry, so row {"3","2",...} draws
    ''' LayerDatas(3).Items(1). Column 0 shows the glyph and name, column 1 the visibility check box
    ''' and column 2 the colour swatch; sub-item texts after the first two are never read here.
    ''' </summary>
    Private Sub ListView1_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles LayerList.DrawSubItem
        Dim Data As LayerListData
        Dim X As Integer = e.Bounds.X
        Dim Y As Integer = e.Bounds.Y
        Dim L As Integer = e.Bounds.Height
        Data = LayerDatas(CInt(e.Item.SubItems(0).Text))
        If CDbl(e.Item.SubItems(1).Text) > 0 Then
            Data = CType(Data, LDLConnectData).Items(CDbl(e.Item.SubItems(1).Text) - 1)
        End If
        ' Selected rows are inverted: black fill here and white name text in column 0.
        If e.Item.Selected Then
            e.Graphics.FillRectangle(Brushes.Black, e.Bounds)
            e.DrawFocusRectangle(e.Bounds)
        Else
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        End If
        Select Case e.Header.Index
            Case 0
                ' State True means the group is expanded, so the collapse glyph is shown; every
                ' glyph is a square whose side is the row height.
                If Data.Type = LayerListData.LayerType.LDL_CONNECT Then
                    If CType(Data, LDLConnectData).State Then
                        DrawStyleElement(e.Graphics, VisualStyles.VisualStyleElement.ExplorerBar.NormalGroupCollapse.Normal, New Rectangle(X, Y, L, L))
                    Else
                        DrawStyleElement(e.Graphics, VisualStyles.VisualStyleElement.ExplorerBar.NormalGroupExpand.Normal, New Rectangle(X, Y, L, L))
                    End If
                ElseIf Data.Type = LayerListData.LayerType.COPY Then
                    ' COPY rows are indented by one glyph width before their arrow, and the name
                    ' then moves past the arrow too, so COPY names start two heights in.
                    X += L
                    DrawStyleElement(e.Graphics, VisualStyles.VisualStyleElement.StartPanel.MoreProgramsArrow.Normal, New Rectangle(X, Y, L, L))
                End If
                X += L
                Dim Sf As New StringFormat
                Sf.Alignment = StringAlignment.Near
                Sf.LineAlignment = StringAlignment.Center
                e.Graphics.DrawString(Data.Name, e.Item.Font _
                                      , IIf(e.Item.Selected, Brushes.White, Brushes.Black) _
                                        , New Rectangle(X, Y, e.Bounds.Width - X, e.Bounds.Height), Sf)
            Case 1
                Select Case Data.Type
                    Case LayerListData.LayerType.LINEDATAS
                        ' For line-data layers the view flag is re-read from TF_IX on every paint,
                        ' visible when KASI is 0, so the check box follows the layer table rather
                        ' than a stale stored flag.
                        Data.View = IIf(TF_IX(CType(Data, LayerData).LayerNo).KASI = 0, True, False)
                End Select
                If Data.View Then
                    DrawStyleElement(e.Graphics, VisualStyles.VisualStyleElement.Button.CheckBox.CheckedNormal, New Rectangle(X, Y, e.Bounds.Width, L))
                Else
                    DrawStyleElement(e.Graphics, VisualStyles.VisualStyleElement.Button.CheckBox.UncheckedNormal, New Rectangle(X, Y, e.Bounds.Width, L))
                End If
            Case 2
                Dim Rect As Rectangle
                Rect = e.Bounds
                ' The swatch is inset 4 pixels on each side and, whatever the type, outlined in
                ' black after the fill.
                Rect.Inflate(-4, -4)
                Select Case Data.Type
                    Case LayerListData.LayerType.LINEDATAS
                        ' Line-data layers take their colour from the layer table's OLE colour
                        ' value, and it is stored back into Data.Color.
                        Data.Color = ColorTranslator.FromOle(TF_IX(CType(Data, LayerData).LayerNo).L_COL)
                        Using Sb As New SolidBrush(Data.Color)
                            e.Graphics.FillRectangle(Sb, Rect)
                        End Using
                    Case LayerListData.LayerType.LDL_UNION
                        e.Graphics.FillRectangle(Brushes.Gray, Rect)
                    ' Group entries and BAKA entries are given a lime-to-red gradient instead of a
                    ' single colour.
                    Case LayerListData.LayerType.LDL_CONNECT, LayerListData.LayerType.BAKA
                        Dim Br As New Drawing2D.LinearGradientBrush(Rect, Color.Lime, Color.Red, Drawing2D.LinearGradientMode.Horizontal)
                        Br.GammaCorrection = True
                        e.Graphics.FillRectangle(Br, Rect)
                        Br.Dispose()
                    Case LayerListData.LayerType.COPY
                        ' A COPY entry is coloured by the layer of the TF_DT record that its first
                        ' rctb element's p(1) refers to.
                        Dim Sig As Integer = TF_DT(CType(Data, ItemData).rctb(0).p(1)).L
                        Data.Color = ColorTranslator.FromOle(TF_IX(Sig).L_COL)
                        Using Sb As New SolidBrush(Data.Color)
                            e.Graphics.FillRectangle(Sb, Rect)
                        End Using
                    ' DRC entries use the colour stored on them, which is set by the colour dialog
                    ' in MouseDown or carried over by HW_Check.
                    Case LayerListData.LayerType.CHECK_DRC, LayerListData.LayerType.SURF_DRC
                        Using Sb As New SolidBrush(Data.Color)
                            e.Graphics.FillRectangle(Sb, Rect)
                        End Using
                End Select
                e.Graphics.DrawRectangle(Pens.Black, Rect)
        End Select
    End Sub

    ''' <summary>
    ''' Acts on left clicks only, and the clicked column decides the action. In column 0 a hit on
    ''' the group glyph square, MENU_PARTL pixels from the row's top-left, expands or collapses the
    ''' group. Column 1 toggles visibility, and column 2 opens a colour dialog. A click that does
    ''' none of these falls through and arms a drag of the row, which MouseMove then starts.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LayerList.MouseDown
        Dim Num As Integer
        Dim Index As Integer

        Dim HitTest As ListViewHitTestInfo
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Return
        End If
        HitTest = LayerList.HitTest(e.Location)
        If HitTest.Item Is Nothing Then
            Return
        End If
        ' Item.Text is the first sub-item, the LayerDatas index; for a child row it is the
        ' parent's index.
        Num = CInt(HitTest.Item.Text)
        Select Case HitTest.Item.SubItems.IndexOf(HitTest.SubItem)
            Case 0 'SELECT
                If LayerDatas(Num).Type = LayerListData.LayerType.LDL_CONNECT Then
                    ' Subtracting the row's position makes the point relative to the row's
                    ' top-left, so only the glyph square drawn in DrawSubItem counts.
                    If New Rectangle(0, 0, MENU_PARTL, MENU_PARTL).Contains(e.Location - CType(HitTest.Item.Position, System.Drawing.Size)) Then
                        LayerDatas(Num).State = LayerDatas(Num).State Xor True
                        LayerList.BeginUpdate()
                        ' Expanding inserts one row per child directly below the group, numbered
                        ' 1, 2, ... to match the 1-based lookup in DrawSubItem; the last three
                        ' texts are not read by the code here.
                        If LayerDatas(Num).State Then
                            Index = 1
                            For Each I As ItemData In CType(LayerDatas(Num), LDLConnectData).Items
                                LayerList.Items.Insert(HitTest.Item.Index + Index, _
                                         New ListViewItem(New String() {CStr(Num), CStr(Index), "u", "e", "o"}))
                                Index += 1
                            Next
                        Else
                            ' Collapsing removes each row that carries this group's index with a
                            ' non-zero child number.
                            For Each I As ListViewItem In LayerList.Items
                                If CDbl(I.Text) = Num AndAlso CDbl(I.SubItems(1).Text) > 0 Then
                                    I.Remove()
                                End If
                            Next
                        End If
                        LayerList.EndUpdate()
                        LayerList.Refresh()
                        Exit Sub
                    End If
                End If
            Case 1 'VIEW FLAG SETTING
                If LayerDatas(Num).Type = LayerListData.LayerType.LDL_CONNECT Then
                    ' A child row toggles only that child's view; a group row or any other entry
                    ' toggles its own.
                    If CDbl(HitTest.Item.SubItems(1).Text) > 0 Then
                        CType(LayerDatas(Num), LDLConnectData).Items(CType(HitTest.Item.SubItems(1).Text, Double) - 1).SetView(CType(LayerDatas(Num), LDLConnectData).Items(CType(HitTest.Item.SubItems(1).Text, Double) - 1).View Xor True)
                    Else
                        LayerDatas(Num).SetView(LayerDatas(Num).View Xor True)
                    End If
                Else
                    LayerDatas(Num).SetView(LayerDatas(Num).View Xor True)
                End If
                LayerList.Refresh()
                LL_to_LayerMode()             'LIST MODEに置き換える

                work_dw.RP_SourceReDraw = True
                work_dw.RefreshPicture(0, True)
                Exit Sub
            Case 2 'COLOR SETTING
                ' Groups and COPY entries get their colour from the gradient or the layer table,
                ' so no dialog is offered for them and the click falls through to arm a drag.
                If LayerDatas(Num).Type <> LayerListData.LayerType.LDL_CONNECT _
                    AndAlso LayerDatas(Num).Type <> LayerListData.LayerType.COPY Then
                    Dim CD As New System.Windows.Forms.ColorDialog
                    If CD.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    LayerDatas(Num).SetColor(CD.Color)
                    LayerList.Refresh()
                    LL_to_LayerMode()             'LIST MODEに置き換える

                    work_dw.RP_SourceReDraw = True
                    work_dw.RefreshPicture(0, True)
                    Exit Sub
                End If
        End Select
        ' Remembers the pressed row; MouseMove starts the drag once the pointer is over a
        ' different row, and MouseUp clears it.
        DragData.DragItem = HitTest.Item
    End Sub

    ''' <summary>
    ''' Runs only during a drag started by MouseMove. Over a row the mark goes before it; over empty
    ''' space it goes after the last row, which DragDrop turns into an append.
    ''' </summary>
    Private Sub ListView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles LayerList.DragOver
        Dim Hit As ListViewHitTestInfo
        If DragData.DragNow = False Then
            Exit Sub
        End If
        Hit = LayerList.HitTest(LayerList.PointToClient(New Point(e.X, e.Y)))
        If Hit.Item Is Nothing Then
            LayerList.InsertionMark.AppearsAfterItem = True
            LayerList.InsertionMark.Index = LayerList.Items.Count - 1
        Else
            LayerList.InsertionMark.AppearsAfterItem = False
            LayerList.InsertionMark.Index = Hit.Item.Index
        End If
    End Sub

    ''' <summary>
    ''' Shows a hand cursor over the spots where MouseDown acts: the group glyph, any view box, and
    ''' colour cells other than groups and COPY entries. When the pointer is over no row the method
    ''' returns before the drag check, so a drag starts only over a row.
    ''' </summary>
    Private Sub ListView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LayerList.MouseMove
        Dim HitTest As ListViewHitTestInfo
        HitTest = LayerList.HitTest(e.Location)
        If HitTest.Item Is Nothing Then
            Me.Cursor = Cursors.Arrow
            Return
        End If
        Dim Num As Integer = CInt(HitTest.Item.Text)
        Select Case HitTest.Item.SubItems.IndexOf(HitTest.SubItem)
            Case 0
                If LayerDatas(Num).Type <> LayerListData.LayerType.LDL_CONNECT Then
                    Me.Cursor = Cursors.Arrow
                Else
                    If New Rectangle(0, 0, MENU_PARTL, MENU_PARTL).Contains(e.Location - CType(HitTest.Item.Position, System.Drawing.Size)) Then
                        Me.Cursor = Cursors.Hand
                    Else
                        Me.Cursor = Cursors.Arrow
                    End If
                End If
            Case 1
                Me.Cursor = Cursors.Hand
            Case 2
                If LayerDatas(Num).Type = LayerListData.LayerType.LDL_CONNECT Then
                    Me.Cursor = Cursors.Arrow
                ElseIf LayerDatas(Num).Type = LayerListData.LayerType.COPY Then
                    Me.Cursor = Cursors.Arrow
                Else
                    Me.Cursor = Cursors.Hand
                End If
            Case Else
                Me.Cursor = Cursors.Arrow
        End Select
        If DragData.DragItem Is Nothing Then
            Exit Sub
        End If
        If DragData.DragItem.Equals(HitTest.Item) Then
            Exit Sub
        End If
        ' DoDragDrop blocks until the drop ends, so DragNow stays true for the whole drag, and
        ' both fields are reset afterwards whatever the outcome.
        DragData.DragNow = True
        LayerList.DoDragDrop(DragData.DragItem, DragDropEffects.All)
        DragData.DragNow = False
        DragData.DragItem = Nothing
    End Sub

    ''' <summary>
    ''' Clears an armed drag that never started, so a later pointer move does not begin one.
    ''' </summary>
    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LayerList.MouseUp
        DragData.DragNow = False
        DragData.DragItem = Nothing
    End Sub

    ''' <summary>
    ''' Saves the current RP_TBL as a new group entry named by the user. Nothing happens when
    ''' RP_TBL_CNT is zero or less, or when the name is empty, which also covers a cancelled prompt.
    ''' The new row is appended collapsed, with child number 0.
    ''' </summary>
    Private Sub _ll_sig_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_sig_add.Click
        If RP_TBL_CNT <= 0 Then
            Exit Sub
        End If
        Dim Nm As String = InputBox("追加するデータの名前", "同電位データの保存")
        If Nm = "" Then
            Exit Sub
        End If
        LayerDatas.Add(New LDLConnectData(Nm, RP_TBL))
        LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {CStr(LayerDatas.Count - 1), CStr(0), "Color"}))
        LL_to_LayerMode()             'LIST MODEに置き換える
    End Sub

    ''' <summary>
    ''' Deletes the entry behind the selected row; a child row resolves through its first sub-item
    ''' to its parent, so the whole group goes. The entry is hidden before removal. Every later
    ''' index is then shifted down by one, both in the LDLDatas lists and in the rows, keeping both
    ''' in step with LayerDatas.
    ''' </summary>
    Private Sub _ll_cms_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_cms_del.Click
        If LayerList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If MsgBox(LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text)).Name & "を削除します。", MsgBoxStyle.YesNo, "表示層リストからの削除") = MsgBoxResult.No Then
            Exit Sub
        End If
        LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text)).SetView(False)
        LayerDatas.RemoveAt(CInt(LayerList.SelectedItems(0).SubItems(0).Text))
        Dim Dm As Integer = CInt(LayerList.SelectedItems(0).SubItems(0).Text)
        ' Runs backwards so removals do not skip rows; it drops the group's other rows but keeps
        ' the selected one, which is removed last.
        For I As Integer = LayerList.Items.Count - 1 To 0 Step -1
            If CInt(LayerList.Items(I).SubItems(0).Text) = Dm AndAlso Not LayerList.Items(I).Selected Then
                LayerList.Items(I).Remove()
            End If
        Next
        For II As Integer = 0 To LDLDatas.Count - 1 Step 1
            For J As Integer = 0 To LDLDatas(II).List.Count - 1 Step 1
                ' For example, deleting index 2 turns references 3 and 4 into 2 and 3, while
                ' references below 2 are left as they are.
                If LDLDatas(II).List(J) > Dm Then
                    LDLDatas(II).List(J) = LDLDatas(II).List(J) - 1
                End If
            Next
        Next
        For I As Integer = 0 To LayerList.Items.Count - 1 Step 1
            If CInt(LayerList.Items(I).SubItems(0).Text) > Dm Then
                LayerList.Items(I).SubItems(0).Text = CStr(CDbl(LayerList.Items(I).SubItems(0).Text) - 1)
            End If
        Next
        LayerList.SelectedItems(0).Remove()
        LL_to_LayerMode()             'LIST MODEに置き換える
    End Sub

    ''' <summary>
    ''' Renames the selected row's entry, or its parent for a child row; an empty answer, including
    ''' a cancelled prompt, keeps the old name.
    ''' </summary>
    Private Sub _ll_name_change_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_name_change.Click
        If LayerList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim strings As String = InputBox(LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text)).Name & "の新しい名称を入力してください", "表示層の名称変更")
        If strings = "" Then
            Exit Sub
        End If
        LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text)).Name = strings
        LL_to_LayerMode()             'LIST MODEに置き換える
    End Sub

    ''' <summary>
    ''' Solo view: hides every entry, then shows only the one behind the selected row.
    ''' </summary>
    Private Sub _ll_sel_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_sel_view.Click
        If LayerList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For I As Integer = 0 To LayerDatas.Count - 1 Step 1
            LayerDatas(I).SetView(False)
        Next
        LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text)).SetView(True)
        LayerList.Refresh()
        LL_to_LayerMode()             'LIST MODEに置き換える

        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(0, True)

    End Sub

    ''' <summary>
    ''' Shows every entry through SetView, then repaints both the list and the drawing.
    ''' </summary>
    Private Sub _ll_cms_allview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_cms_allview.Click
        For I As Integer = 0 To LayerDatas.Count - 1 Step 1
            LayerDatas(I).SetView(True)
        Next
        LayerList.Refresh()
        LL_to_LayerMode()             'LIST MODEに置き換える

        work_dw.RP_SourceReDraw = True
        work_dw.RefreshPicture(0, True)
    End Sub

    Private Sub _a1_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _a1_Setting.Click
        WindowShow(frmOptions, Me)
    End Sub

    ''' <summary>
    ''' For a DRC entry, opens the check-mode window filled with its list index and stored settings;
    ''' for line data and any other type nothing happens.
    ''' </summary>
    Private Sub _ll_Property_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ll_Property.Click
        If LayerList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim Data As LayerListData = LayerDatas(CInt(LayerList.SelectedItems(0).SubItems(0).Text))
        Select Case Data.Type
            Case LayerListData.LayerType.LINEDATAS
            Case LayerListData.LayerType.CHECK_DRC
                Dim crd As CheckData = CType(Data, CheckData)
                WindowShow(frmCheckMode, Me)
                frmCheckMode.ShowData(CInt(LayerList.SelectedItems(0).SubItems(0).Text) _
                            , Data.Name, crd._Check, crd._Min, crd._Max, crd._Sig, crd._Lay)
            Case LayerListData.LayerType.SURF_DRC
                Dim src As SurfData = CType(Data, SurfData)
                WindowShow(frmCheckMode, Me)
                frmCheckMode.ShowData(CInt(LayerList.SelectedItems(0).SubItems(0).Text) _
                            , Data.Name, src._Check, src._Min, src._Max, src._Sig, src._Lay)

        End Select
    End Sub


    'CHECK MODE 実行コモンルーチン    Ver1.39.9.26
    'ListName   :   Layer List 登録名称
    'Index      :   Layer List index #
    Public Sub HW_Check(ByVal ListName As String, ByVal Index As Integer, ByVal MinSize As Double, ByVal MaxSize As Double, ByVal SigType As Integer)
        ' Collects the matching records from HW_Check_rl into TBS. With Index -1 it appends a new
        ' CheckData entry and row; otherwise it replaces the entry at Index in place and keeps
        ' that entry's current colour. A replaced entry keeps its existing row, since rows refer
        ' to entries only by index.
        Dim TBS As New List(Of Common.RP0_TBL_MODULE.RP0_TBL)
        HW_Check_rl(TBS, ListName, MinSize, MaxSize, SigType, 0, -1)
        If Index = -1 Then
            LayerDatas.Add(New CheckData(ListName, 1, SigType, -1, MinSize, MaxSize, TBS.ToArray, Color.White))
            LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {CStr(LayerDatas.Count - 1), CStr(0), "Color"}))
        Else
            LayerDatas(Index) = New CheckData(ListName, 1, SigType, -1, MinSize, MaxSize, TBS.ToArray, LayerDatas(Index).Color)
        End If
        LL_to_LayerMode()
    End Sub
    ' Visual styles are off under Mono: the glyphs are then drawn in the plain control style.
    Private Sub DrawStyleElement(ByVal g As Graphics, ByVal element As VisualStyles.VisualStyleElement, ByVal rect As Rectangle)
        ' An element that visual styles can draw is drawn as is. Otherwise check-box elements fall
        ' back to a square check box at the rect height, checked when the state equals
        ' CheckedNormal's. Every other element falls back to a flat scroll button: right for the
        ' COPY arrow, up for the collapse glyph and down for anything else.
        If VisualStyles.VisualStyleRenderer.IsSupported AndAlso VisualStyles.VisualStyleRenderer.IsElementDefined(element) Then
            Call New VisualStyles.VisualStyleRenderer(element).DrawBackground(g, rect)
        ElseIf element.ClassName = VisualStyles.VisualStyleElement.Button.CheckBox.CheckedNormal.ClassName Then
            ControlPaint.DrawCheckBox(g, New Rectangle(rect.X, rect.Y, rect.Height, rect.Height), _
                IIf(element.State = VisualStyles.VisualStyleElement.Button.CheckBox.CheckedNormal.State, ButtonState.Checked, ButtonState.Normal))
        Else
            ControlPaint.DrawScrollButton(g, rect, IIf(element.ClassName = VisualStyles.VisualStyleElement.StartPanel.MoreProgramsArrow.Normal.ClassName, _
                ScrollButton.Right, IIf(element.Part = VisualStyles.VisualStyleElement.ExplorerBar.NormalGroupCollapse.Normal.Part, ScrollButton.Up, ScrollButton.Down)), ButtonState.Flat)
        End If
    End Sub

End Class
