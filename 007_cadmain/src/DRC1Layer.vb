' Shows each DRCP entry as one row of controls on a tab page and edits that entry in place from
' the row. Colum builds the header row and assigns ListData, which Status and the list handlers
' read. Status builds the row for a 1-based entry number and wires its handlers; with Type 1 it
' first appends and defaults that entry. Every handler finds its entry by taking the row's first
' control text minus one. The Lbl*Click handlers pop up a list shared through ListData, and
' OpenList and OpenUC remember the clicked label and row until an item in that list is clicked.
Imports System.Threading
Imports Common
Imports Common.UpgradeUtility
Imports Common.StringUtility
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule

Public Class DRC1Layer
    Inherits DRCList
#Region "内部宣言"
    ''' <summary>
    ''' Label whose pop-up list is open; the matching Lst*Click handler writes the chosen value back
    ''' into this label's text.
    ''' </summary>
    Private _OpenList As Control
    ''' <summary>
    ''' Row holding OpenList; its Controls(0) text is the 1-based entry number used to index DRCP.
    ''' </summary>
    Private _OpenUC As UserControl
    Private Property OpenList() As Control
        Get
            Return _OpenList
        End Get
        Set(ByVal value As Control)
            _OpenList = value
            ' Every assignment moves focus to the label. When a list handler later calls
            ' OpenList.Focus, the open list loses focus and VisibleChange hides it.
            _OpenList.Focus()
        End Set
    End Property
    Private Property OpenUC() As UserControl
        Get
            Return _OpenUC
        End Get
        Set(ByVal value As UserControl)
            _OpenUC = value
        End Set
    End Property
#End Region
    Public Overrides Function Colum() As UserControl
        ' Status and every list handler below read this ListData, so this method has to run before
        ' them.
        ListData = New ListData(_Base)
        Dim obj As Object()
        Dim uc As UserControl
        Dim cl As New ControlList
        obj = New Object() _
                        {cl.ColumNo, _
                        cl.ColumExecute(), _
                        cl.ColumPly, _
                        cl.ColumName(), _
                        cl.ColumStack, _
                        cl.ColumLLay(), _
                        cl.ColumClr(), _
                        cl.ColumCross(), _
                        cl.ColumBeta(), _
                        cl.ColumErrorLay(), _
                        cl.ColumResult()}
        uc = New UserControl
        With uc.Controls
            .Add(obj(0))
            .Item(0).Left = 0
            .Item(0).Top = 0
            ' Controls are placed side by side in obj order. For example, widths 40 and 20 give
            ' Left 0 and 40, and the header is then 60 wide.
            For i As Integer = 1 To obj.Length - 1
                .Add(obj(i))
                .Item(i).Left = .Item(i - 1).Left + .Item(i - 1).Width
                .Item(i).Top = 0
            Next
            uc.Width = .Item(obj.Length - 1).Left + .Item(obj.Length - 1).Width
            uc.Height = .Item(0).Height
        End With
        Return uc
    End Function
    Public Overrides Function Status(ByVal count As Integer, ByVal Type As Integer) As UserControl
        Dim cl As New ControlList
        ' Upper bound 10 gives eleven slots. Their order fixes the .Item indices that the
        ' AddHandler calls below depend on.
        Dim obj As Control() = New Control(10) {}
        Dim strResult As String
        Dim uc As UserControl
        If Type = 1 Then
            ' Grows DRCP so that index count-1 exists. The new entry then gets defaults: included,
            ' ply 1, a numbered default name, stack code 5 and no layers.
            ReDim_UTILITY.DoReDim(True, DRCP, count - 1)
            DRCP(count - 1).Initialize()
            DRCP(count - 1).flg = 1
            DRCP(count - 1).ply = 1
            DRCP(count - 1).pnm = ResourcesGetString(ResourcesName.paragName) & count
            DRCP(count - 1).stk = 5
            ' Clears lly(1) to lly(255); index 0 is not touched and is never read as a layer.
            Array.Clear(DRCP(count - 1).lly, 1, 255)
            ' Copies the 36 x 11 gap and DCD tables for ply 1 (slice ply-1 = 0) from DRCG(0).
            For i As Integer = 0 To 35
                For j As Integer = 0 To 10
                    DRCP(count - 1).gap(i, j) = DRCG(0).gap(DRCP(count - 1).ply - 1, i, j)
                    DRCP(count - 1).DCD(i, j) = DRCG(0).DCD(DRCP(count - 1).ply - 1, i, j)
                Next
            Next
            DRCP(count - 1).crs = 0
            DRCP(count - 1).RIN = 0
            DRCP(count - 1).ERR_Renamed = 0
            ' -1 in both exe slots shows as "not executed" in the result column.
            DRCP(count - 1).exe(0) = -1
            DRCP(count - 1).exe(1) = -1
        End If
        obj(0) = cl.DataNo(count, 1)
        obj(1) = cl.DataExecute(DRCP(count - 1).flg, 1)
        ' An entry with ply 0 has no name of its own, so the first entry's ply is shown instead.
        If DRCP(count - 1).ply = 0 Then
            obj(2) = cl.DataPly(ListData.plynm(DRCP(0).ply - 1))
        Else
            obj(2) = cl.DataPly(ListData.plynm(DRCP(count - 1).ply - 1))
        End If
        obj(3) = cl.DataName(LeftB(DRCP(count - 1).pnm, 24), 1)
        obj(4) = cl.DataStack(ListData.GetStackNm(DRCP(count - 1).stk))
        strResult = ""
        ' Str puts a leading space before a positive number, so layers 3 and 7 give " 3 7". The
        ' "no use" text gets the same leading space to match.
        For i As Integer = 1 To 255
            If DRCP(count - 1).lly(i) = 1 Then
                strResult = strResult & Str(i)
            End If
        Next
        If strResult = "" Then
            strResult = " " & ResourcesGetString(ResourcesName.m_str_no_use)
        End If
        obj(5) = cl.DataLLay(strResult)
        obj(6) = cl.DataClr1(GDS(DRCP(count - 1).gap(0, 0)))
        obj(7) = cl.DataCross(DRCP(count - 1).crs, 1)
        obj(8) = cl.DataBeta(DRCP(count - 1).RIN, 1)
        ' A nonzero ERR_Renamed is shown as its number; zero shows the "no rule" text.
        If DRCP(count - 1).ERR_Renamed Then
            strResult = Str(DRCP(count - 1).ERR_Renamed)
        Else
            strResult = ResourcesGetString(ResourcesName.m_str_RULE_NONE)
        End If
        obj(9) = cl.DataErrorLayer(strResult, 1)
        obj(10) = cl.DataResult("", 1)
        ' The slot read is chosen by ListData.rsltyp(1). -1 shows black "not executed" and 0 shows
        ' green "normal". Any other value shows in red as its absolute value. A value below -1
        ' also gets the rule suffix, so -3 shows " 3" followed by that text.
        Select Case DRCP(count - 1).exe(ListData.rsltyp(1))
            Case -1
                obj(10).ForeColor = Color.Black
                strResult = ResourcesGetString(ResourcesName.m_str_not_exec)
            Case 0
                obj(10).ForeColor = Color.Green
                strResult = ResourcesGetString(ResourcesName.m_str_normal)
            Case Else
                obj(10).ForeColor = Color.Red
                strResult = Str(System.Math.Abs(DRCP(count - 1).exe(ListData.rsltyp(1))))
                If DRCP(count - 1).exe(ListData.rsltyp(1)) < 0 Then
                    strResult = strResult & ResourcesGetString(ResourcesName.m_str_rule)
                End If
        End Select
        obj(10).Text = strResult
        uc = New UserControl
        With uc.Controls
            .Add(obj(0))
            .Item(0).Left = 0
            .Item(0).Top = 0
            For i As Integer = 1 To obj.Length - 1
                .Add(obj(i))
                .Item(i).Left = .Item(i - 1).Right
                .Item(i).Top = 0
            Next
            uc.Width = .Item(obj.Length - 1).Left + .Item(obj.Length - 1).Width
            uc.Height = .Item(0).Height
            ' Keeps the execute checkbox of each built row in _Execute.
            _Execute.Add(.Item(1))
            ' The handlers rely on the slot order of obj: 0 number, 1 execute, 2 ply, 3 name, 4
            ' stack, 5 layers, 6 clr, 7 cross, 8 beta, 9 error, 10 result.
            AddHandler .Item(0).Click, AddressOf LblNoClick
            AddHandler CType(.Item(1), CheckBox).CheckedChanged, AddressOf ChkExeChange
            AddHandler .Item(2).Click, AddressOf LblPlyClick
            AddHandler .Item(3).TextChanged, AddressOf NameChange
            AddHandler .Item(4).Click, AddressOf LblStackClick
            AddHandler .Item(5).Click, AddressOf LblLLayClick
            AddHandler .Item(6).Click, AddressOf LblClrClick
            AddHandler CType(.Item(7), CheckBox).CheckedChanged, AddressOf ChkCrossChenge
            AddHandler CType(.Item(8), CheckBox).CheckedChanged, AddressOf ChkBetaChange
            AddHandler .Item(9).Click, AddressOf LblErrorClick
            AddHandler .Item(10).Click, AddressOf LblResultClick
            AddHandler .Item(10).MouseHover, AddressOf LblResultHover
            AddHandler .Item(10).MouseLeave, AddressOf LblResultLeave
        End With
        Return uc
    End Function
    ''' <summary>
    ''' Opens the RErrList view only for an entry whose exe(0) is positive, passing its error layer
    ''' and that count.
    ''' </summary>
    Private Sub LblResultClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        OpenList = CType(sender, Label)
        OpenUC = OpenList.Parent
        cnt = OpenUC.Controls(0).Text - 1
        If DRCP(cnt).exe(0) > 0 Then
            With formDRC
                .RErrList(1, cnt, 0, DRCP(cnt).ERR_Renamed, DRCP(cnt).exe(0))
            End With
        End If
    End Sub
    Private Sub LblResultHover(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        ' Hover highlighting is skipped unless the form is in the normal window state, and only
        ' entries with a positive exe(0) turn yellow.
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = OpenList.Parent
        cnt = OpenUC.Controls(0).Text - 1
        If DRCP(cnt).exe(0) > 0 Then
            OpenList.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub LblResultLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        ' Restores white under the same window-state and exe(0) conditions as LblResultHover, so
        ' the highlight is undone.
        If formDRC.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = OpenList.Parent
        cnt = OpenUC.Controls(0).Text - 1
        If DRCP(cnt).exe(0) > 0 Then
            OpenList.BackColor = Color.White
        End If
    End Sub
    Private Sub LblErrorClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sp_name As String
        OpenList = CType(sender, Label)
        ListData.ListErr.Visible = True
        ListData.ListErr.Size = New Size(169, 90)
        ' Puts the list just below the clicked label. The offset is the row's Top plus the label's
        ' Top and height, plus the containing panel's Top, measured in the tab page.
        ListData.ListErr.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListErr.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListErr)
        OpenUC = OpenList.Parent
        ' List item i stands for ACT_SOU_NAME(i + 1); the text SplitGet returns for ":" is
        ' compared with the entry's error layer to preselect it.
        For i As Integer = 0 To SOU_NO_MAX - 1
            ListData.ListErr.SetSelected(i, False)
            sp_name = ACT_SOU_NAME(i + 1)
            sp_name = SplitGet(sp_name, ":")
            If CInt(Val(sp_name)) = DRCP(CInt(OpenUC.Controls(0).Text - 1)).ERR_Renamed Then
                ListData.ListErr.SetSelected(i, True)
            End If
        Next
        ListData.ListErr.BringToFront()
        ListData.ListErr.Focus()
        ' Removing the handlers before adding them keeps repeated openings from stacking duplicate
        ' subscriptions. RemoveHandler does nothing when the handler is not attached.
        RemoveHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListErr.Click, AddressOf LstErrClick
        AddHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListErr.Click, AddressOf LstErrClick
    End Sub
    Private Sub LstErrClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sp_name As String
        ' An empty selection only changes the label to "no rule"; ERR_Renamed keeps its old value.
        If CType(sender, ListBox).SelectedIndex = -1 Then
            OpenList.Text = ResourcesGetString(ResourcesName.m_str_RULE_NONE)
        Else
            With CType(sender, ListBox)
                ' ERR_Renamed is overwritten by each source whose full name equals the selected
                ' text. CShort needs the split text to be numeric. If no name matches, the old
                ' value stays and is shown again.
                For i As Integer = 0 To 255
                    If ACT_SOU_NAME(i + 1) = .SelectedItem.ToString Then
                        sp_name = ACT_SOU_NAME(i + 1)
                        sp_name = SplitGet(sp_name, ":")
                        DRCP(OpenUC.Controls(0).Text - 1).ERR_Renamed = CShort(sp_name)
                    End If
                Next
                OpenList.Text = Str(DRCP(OpenUC.Controls(0).Text - 1).ERR_Renamed)
            End With
        End If
        ' Focusing the label takes focus from the list, so VisibleChange hides it.
        OpenList.Focus()
        Update()
    End Sub
    Private Sub LblLLayClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sp_name As String
        OpenList = CType(sender, Label)
        ListData.ListLLay.Visible = True
        ListData.ListLLay.Size = New Size(169, 90)
        ListData.ListLLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListLLay.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListLLay)
        OpenUC = OpenList.Parent
        For i As Integer = 0 To SOU_NO_MAX - 1
            ListData.ListLLay.SetSelected(i, False)
            sp_name = ACT_SOU_NAME(i + 1)
            sp_name = SplitGet(sp_name, ":")
            ' Zero numbers are skipped, including text that Val reads as 0. Other items are
            ' preselected when their lly slot is set.
            If CInt(Val(sp_name)) <> 0 AndAlso DRCP(CInt(OpenUC.Controls(0).Text - 1)).lly(CInt(Val(sp_name))) Then
                ListData.ListLLay.SetSelected(i, True)
            End If
        Next
        ListData.ListLLay.BringToFront()
        ListData.ListLLay.Focus()
        RemoveHandler ListData.ListLLay.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListLLay.Click, AddressOf LstLLayClick
        AddHandler ListData.ListLLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListLLay.Click, AddressOf LstLLayClick
    End Sub
    Private Sub LstLLayClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sp_name As String
        Dim cnt As Integer = 0
        ' Clears every layer slot that a source number maps to, so the selection below fully
        ' replaces the old set.
        For i As Integer = 0 To SOU_NO_MAX - 1
            sp_name = ACT_SOU_NAME(i + 1)
            sp_name = SplitGet(sp_name, ":")
            DRCP(OpenUC.Controls(0).Text - 1).lly(CInt(Val(sp_name))) = 0
        Next
        ' SelectedItems follows item order, so one forward pass with cnt advancing on each match
        ' finds them all. For example, selected items 2 and 5 move cnt from 0 to 1 and then to 2,
        ' and the loop stops.
        For i As Integer = 0 To 255
            If CType(sender, ListBox).SelectedItems.Count = 0 Then
                Exit For
            End If
            sp_name = ACT_SOU_NAME(i + 1)
            sp_name = SplitGet(sp_name, ":")
            If ListData.ListLLay.Items.Item(i) Is CType(sender, ListBox).SelectedItems(cnt) Then
                DRCP(CInt(OpenUC.Controls(0).Text - 1)).lly(CInt(Val(sp_name))) = 1
                ' cnt is a local counter; this only adds one to it.
                Interlocked.Increment(cnt)
                If cnt >= CType(sender, ListBox).SelectedItems.Count Then
                    Exit For
                End If
            End If
        Next
        ' Rebuilds the layer text the same way Status does. The list is not refocused away, so it
        ' stays open for further multi-selection.
        sp_name = ""
        For i As Integer = 1 To 255
            If DRCP(CInt(OpenUC.Controls(0).Text - 1)).lly(i) = 1 Then
                sp_name = sp_name & Str(i)
            End If
        Next
        If sp_name = "" Then
            sp_name = " " & ResourcesGetString(ResourcesName.m_str_no_use)
        End If
        OpenList.Text = sp_name
        Update()
    End Sub
    Private Sub LblPlyClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListPLay.Visible = True
        ' Width matches the label, and the height allows one item row more than the item count. A
        ' negative Top is clamped to 0.
        ListData.ListPLay.Size = New Size(OpenList.Size.Width, ListData.ListPLay.ItemHeight * (ListData.ListPLay.Items.Count + 1))
        ListData.ListPLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        If ListData.ListPLay.Top < 0 Then ListData.ListPLay.Top = 0
        ListData.ListPLay.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListPLay)
        OpenUC = OpenList.Parent
        ListData.ListPLay.BringToFront()
        ListData.ListPLay.Focus()
        RemoveHandler ListData.ListPLay.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListPLay.Click, AddressOf LstPlyClick
        AddHandler ListData.ListPLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListPLay.Click, AddressOf LstPlyClick
    End Sub
    Private Sub LstPlyClick(ByVal sender As Object, ByVal e As EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then Exit Sub
        ' ply is stored 1-based, matching the plynm(ply - 1) lookup in Status.
        DRCP(OpenUC.Controls(0).Text - 1).ply = CType(sender, ListBox).SelectedIndex + 1
        OpenList.Text = CStr(CType(sender, ListBox).SelectedItem)
        OpenList.Focus()
        Update()
    End Sub
    Private Sub LblStackClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListStack.Visible = True
        ' The height is the label height times one less than the item count.
        ListData.ListStack.Size = New Size(OpenList.Size.Width, OpenList.Size.Height * (ListData.ListStack.Items.Count - 1))
        ListData.ListStack.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListStack.Left = OpenList.Location.X
        CType(_Base, TabPage).Controls.Add(ListData.ListStack)
        OpenUC = OpenList.Parent
        ListData.ListStack.BringToFront()
        ListData.ListStack.Focus()
        RemoveHandler ListData.ListStack.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListStack.Click, AddressOf LstStackClick
        AddHandler ListData.ListStack.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListStack.Click, AddressOf LstStackClick
    End Sub
    Private Sub LstStackClick(ByVal sender As Object, ByVal e As EventArgs)
        If sender.SelectedIndex = -1 Then Exit Sub
        ' Maps list position to stack code. The first item gives 5, the value Status uses by
        ' default; position 3 gives 4.
        Dim sp_num() As Integer = {5, 1, 2, 4, 0}
        DRCP(OpenUC.Controls(0).Text - 1).stk = sp_num(sender.selectedindex)
        OpenList.Text = sender.selectedItem
        OpenList.Focus()
        Update()
    End Sub
    Private Sub ChkCrossChenge(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        cnt = CType(CType(sender, CheckBox).Parent, UserControl).Controls(0).Text - 1
        ' Xor 1 flips bit 0 on each checked-state change, so crs stays 0/1 in step with the box
        ' only if both started in step.
        DRCP(cnt).crs = DRCP(cnt).crs Xor &H1
        Update()
    End Sub
    Private Sub ChkBetaChange(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        cnt = CType(CType(sender, CheckBox).Parent, UserControl).Controls(0).Text - 1
        ' Toggles RIN the same way as crs above.
        DRCP(cnt).RIN = DRCP(cnt).RIN Xor &H1
        Update()
    End Sub
    Private Sub NameChange(ByVal sender As Object, ByVal e As EventArgs)
        ' Stores the whole text on every keystroke. Only the display in Status is cut with LeftB
        ' to 24.
        DRCP(CType(CType(sender, TextBox).Parent, UserControl).Controls(0).Text - 1).pnm = CType(sender, TextBox).Text
        Update()
    End Sub
    Private Sub LblClrClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Climbs label, row, panel and tab page, and records this row's index as the tab's _ClrNo
        ' for the gap window.
        CType(CType(CType(CType(sender, Label).Parent, UserControl).Parent, Panel).Parent, GenericDRCTabpage)._ClrNo = CInt(CType(CType(sender, Label).Parent, UserControl).Controls(0).Text - 1)
        ' If the gap window is already open, it only reloads its list; otherwise it flags it open
        ' and shows it with MIRACLE_1.
        If formDRC.GapView Then
            frmPTN_Gap.ReLoadList()
        Else
            formDRC.GapView = True
            WindowShow(frmPTN_Gap, MIRACLE_1)
        End If
        Update()
    End Sub
    Private Sub ChkExeChange(ByVal sender As Object, ByVal e As EventArgs)
        Dim cnt As Integer
        OpenUC = sender.parent
        cnt = CType(CType(sender, CheckBox).Parent, UserControl).Controls(0).Text - 1
        ' Stores the CheckState value: 0 unchecked, 1 checked, 2 indeterminate.
        DRCP(cnt).flg = CType(sender, CheckBox).checkstate
        Update()
    End Sub
    Private Sub LblNoClick(ByVal sender As Object, ByVal e As EventArgs)
        ' At most one number label is selected, shown inverted (white on black). Clicking it again
        ' clears the selection, and clicking another moves it. DispMsg(0, 0) is called on every
        ' path.
        If _SelNo Is Nothing Then
            _SelNo = sender
            _SelNo.BackColor = Color.Black
            _SelNo.ForeColor = Color.White
        Else
            If _SelNo Is sender Then
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                With formDRC
                    .DispMsg(0, 0)
                End With
                Exit Sub
            Else
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                _SelNo = sender
                _SelNo.BackColor = Color.Black
                _SelNo.ForeColor = Color.White
            End If
        End If
        With formDRC
            .DispMsg(0, 0)
        End With
    End Sub
    Private Sub VisibleChange(ByVal sender As Object, ByVal e As EventArgs)
        ' Shared by all four pop-up lists and hides whichever one lost focus.
        sender.Visible = False
    End Sub
    Public Overrides ReadOnly Property Count() As Integer
        Get
            ' Returns the upper bound, one less than the number of entries; three entries give 2.
            Return DRCP.Length - 1
        End Get
    End Property
    Public Overrides Sub RemoveAt(ByVal index As Integer)
        ' Shifts each entry after index down by one, then shrinks the array. Removing index 1 of
        ' four entries copies 2 to 1 and 3 to 2, and leaves upper bound 2.
        For i As Integer = 0 To DRCP.Length - 1
            If i > index Then
                DRCP(i - 1) = DRCP(i)
            End If
        Next
        ReDim_UTILITY.DoReDim(True, DRCP, DRCP.Length - 2)
        Update()
    End Sub
    Public Overrides Sub Changed(ByVal index1 As Integer, ByVal index2 As Integer)
        Dim p As DRCPARA
        ' Swaps two entries through a temporary; equal indices leave DRCP unchanged.
        p = DRCP(index1)
        DRCP(index1) = DRCP(index2)
        DRCP(index2) = p
        Update()
    End Sub
End Class
