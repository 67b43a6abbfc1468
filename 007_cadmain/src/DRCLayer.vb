' Builds the row controls of a two-part check list and keeps them in step with the shared arrays
' DRCP and DRC3. Rows 1 to Count1 come from DRCP and are built by Status1. Later rows come from
' DRC3 through Status3, with CheckList caching per-row layout data from ListData. Each row is a
' UserControl of side-by-side cells whose click, hover and text handlers write edits straight back
' into DRCP or DRC3 and then call Update. Popup list boxes from ListData are placed over _Base,
' and OpenList and OpenUC remember the cell and row they serve until the list reports a click.
Imports Common
Imports Common.StringUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Public Class DRCLayer
    Inherits DRCList
    ''' <summary>
    ''' Per-row cache for a Status3 row. No is its 1-based position among those rows, count is its
    ''' number of stacked sub-lines, Name is the check text, the two Enabled flags are handed to
    ''' DataMin and DataMax, and drc3 holds a copy of the matching DRC3 entry.
    ''' </summary>
    Public Structure dr3
        Dim No As Integer
        Dim count As Integer
        Dim Name As String
        Dim MaxEnabled As Boolean
        Dim MinEnabled As Boolean
        Dim drc3 As DRCPARA3
    End Structure
    ''' <summary>
    ''' Handlers skip Update while this is True; Status3 sets it to False once a row is fully wired.
    ''' </summary>
    Dim IsInitialize As Boolean
    ''' <summary>
    ''' Starts at 1 and the constructor adds each row's LCount, so it ends as 1 plus the total
    ''' sub-lines of all Status3 rows.
    ''' </summary>
    Private LineCount As Integer = 1

    ''' <summary>
    ''' One dr3 per DRC3 row, indexed like DRC3; handlers read its count to tell one-line rows from
    ''' multi-line ones.
    ''' </summary>
    Private CheckList() As dr3
    ''' <summary>
    ''' Shared help box, hidden until Help attaches it to _Base; its av entries are shown one at a
    ''' time by index OpenHelpNo.
    ''' </summary>
    Private GBHelp As New Help
    ''' <summary>
    ''' The help button panel currently showing GBHelp, or Nothing. It starts as a spare Panel, so
    ''' the first Help call takes the reset branch and hides page 0.
    ''' </summary>
    Private OpenHelp As New Panel
    Private OpenHelpNo As Integer

    Private _OpenList As Control

    ''' <summary>
    ''' The cell being served by a popup list or result handler; assigning it also gives that cell
    ''' focus.
    ''' </summary>
    Private Property OpenList As Control
        Get
            Return _OpenList
        End Get
        Set(ByVal value As Control)
            _OpenList = value
            _OpenList.Focus()
        End Set
    End Property

    ''' <summary>
    ''' Row UserControl of the last handled cell; the list click handlers read it to find which
    ''' entry to write.
    ''' </summary>
    Private Property OpenUC As UserControl

    ''' <summary>
    ''' Sizes CheckList to Count3 + 1 slots, because ReDim takes the upper bound, and fills every
    ''' slot from ListData and DRC3 at the same index. Reading Count3 runs ListDataInit first if
    ''' ListData is still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ReDim CheckList(Count3)
        GBHelp.Visible = False
        ListDataInit()

        For i = 0 To Count3
            CheckList(i).No = i + 1
            CheckList(i).count = ListData.LCount(i)
            CheckList(i).Name = ListData.spnm(i)
            CheckList(i).MaxEnabled = ListData.Max(i)
            CheckList(i).MinEnabled = ListData.Min(i)
            ' Running total of sub-lines across all DRC3 rows.
            LineCount += ListData.LCount(i)
            ' drc3 is initialized before the DRC3 fields are copied into it.
            CheckList(i).drc3.Initialize()
            CheckList(i).drc3.flg = DRC3(i).flg
            CheckList(i).drc3.exe = DRC3(i).exe
            CheckList(i).drc3.ErrLay = DRC3(i).ErrLay
            CheckList(i).drc3.value = DRC3(i).value
        Next i

    End Sub
    ''' <summary>
    ''' Builds the header row. ListData is recreated from _Base, then seven header cells are placed
    ''' edge to edge from x = 0, each Left being the previous Left plus its Width. Only the third
    ''' cell is forced to 468 wide, and because its width is set before the next Left is computed,
    ''' later cells shift with it. The row takes the combined width and the first cell's height.
    ''' </summary>
    Public Overrides Function Colum() As UserControl
        ListData = New ListData(_Base)
        Dim cl As New ControlList
        Dim col(6) As Object
        col(0) = cl.ColumNo()
        col(1) = cl.ColumExecute()
        col(2) = cl.ColumName()
        col(3) = cl.ColumMin()
        col(4) = cl.ColumMax()
        col(5) = cl.ColumErrorLay()
        col(6) = cl.ColumResult()
        Dim uc As New UserControl
        With uc.Controls
            .Add(col(0))
            .Item(0).Left = 0
            .Item(0).Top = 0
            For i = 1 To col.Length - 1
                .Add(col(i))
                .Item(i).Left = .Item(i - 1).Left + .Item(i - 1).Width
                If i = 2 Then .Item(i).Width = 468
                .Item(i).Top = 0
                .Item(i).BackColor = Color.FromArgb(224, 224, 224)
                .Item(i).ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            Next i
            uc.Width = .Item(col.Length - 1).Left + .Item(col.Length - 1).Width
            uc.Height = .Item(0).Height
        End With
        Return uc
    End Function

    ''' <summary>
    ''' Maps a 1-based overall row number to the right builder. Numbers up to Count1 go to Status1
    ''' unchanged; larger ones are rebased for Status3. Example: with Count1 = 4, count 6 builds
    ''' Status3(2), the second DRC3 row.
    ''' </summary>
    Public Overrides Function Status(ByVal count As Integer, ByVal Type As Integer) As UserControl
        If count > Count1 Then
            Return Status3(count - Count1, Type)
        Else
            Return Status1(count, Type)
        End If

    End Function
    ''' <summary>
    ''' Builds one DRCP row as six cells: number, check box with name, colour, a disabled max cell,
    ''' error layer and result. Type 1 first resizes DRCP so that slot count - 1 exists and fills
    ''' that slot with defaults. Called with count one past the current length, this appends one new
    ''' entry.
    ''' </summary>
    Private Function Status1(ByVal count As Integer, ByVal Type As Integer) As UserControl
        Dim b As Boolean = True
        Dim c As New ControlList
        Dim col(5) As Control
        Dim i As Integer = 0
        Dim Result1 As Integer
        Dim ClrName As Integer
        Dim Erro1 As Integer
        Dim Lay(0) As Byte
        If Type = 1 Then
            ' Resizes DRCP with its contents kept so that index count - 1 is valid.
            ReDim_UTILITY.DoReDim(True, DRCP, count - 1)
            DRCP(count - 1).Initialize()
            DRCP(count - 1).flg = 1
            DRCP(count - 1).ply = 1
            DRCP(count - 1).pnm = ResourcesGetString(2262) & count
            DRCP(count - 1).stk = 5
            ' Clears lly entries 1 through 255, leaving element 0 untouched.
            Array.Clear(DRCP(count - 1).lly, 1, 255)
            ' Seeds the 36 x 11 gap and DCD tables from plane ply - 1 of DRCG(0); with ply just
            ' set to 1 this is plane 0.
            For j As Integer = 0 To 35
                For k As Integer = 0 To 10
                    DRCP(count - 1).gap(j, k) = DRCG(0).gap(DRCP(count - 1).ply - 1, j, k)
                    DRCP(count - 1).DCD(j, k) = DRCG(0).DCD(DRCP(count - 1).ply - 1, j, k)
                Next k
            Next j
            DRCP(count - 1).crs = 0
            DRCP(count - 1).RIN = 0
            DRCP(count - 1).ERR_Renamed = 0
            ' -1 in both result slots makes the result cell below show resource text 4974 in
            ' black.
            DRCP(count - 1).exe(0) = -1
            DRCP(count - 1).exe(1) = -1
        End If

        col(i) = c.DataNo(count, 1)
        i = i + 1
        ' Result1 records index 1, the check cell, where the check boxes are looked up further
        ' down.
        Result1 = i
        Lay(0) = DRCP(count - 1).flg
        ' LeftB cuts the name to its first 24 bytes; Lay wraps flg as a one-element array for
        ' DataCheck.
        col(i) = c.DataCheck(LeftB(DRCP(count - 1).pnm, 24), Lay, 1)
        i = i + 1
        Dim msg As String = ""
        ClrName = i
        col(i) = c.DataClr1(GDS(DRCP(count - 1).gap(0, 0)))
        i = i + 1
        col(i) = c.DataMax(0, False, 1)
        i = i + 1
        Erro1 = i
        ' An error layer of 0 shows resource text 4981 instead of a number.
        If DRCP(count - 1).ERR_Renamed <> 0 Then
            msg = Str(DRCP(count - 1).ERR_Renamed)
        Else
            msg = ResourcesGetString(4981)
        End If
        col(i) = c.DataErrorLayer(msg, 1)
        i = i + 1
        col(i) = c.DataResult("", 1)
        ' The result shown is the exe slot chosen by ListData.rsltyp(1). -1 gives black text and 0
        ' gives green text. Any other value is shown in red as its absolute value, with resource
        ' text 5985 appended when negative. Example: exe = -3 shows " 3" and the suffix, since Str
        ' puts a space before non-negative numbers.
        Select Case DRCP(count - 1).exe(ListData.rsltyp(1))
            Case -1
                col(i).ForeColor = Color.Black
                msg = ResourcesGetString(4974)
            Case 0
                col(i).ForeColor = Color.Green
                msg = ResourcesGetString(6868)
            Case Else
                col(i).ForeColor = Color.Red
                msg = Str(Math.Abs(DRCP(count - 1).exe(ListData.rsltyp(1))))
                If DRCP(count - 1).exe(ListData.rsltyp(1)) < 0 Then
                    msg = msg + ResourcesGetString(5985)
                End If
        End Select
        col(i).Text = msg
        Dim Result2 As Integer = i
        For j As Integer = 0 To col.Length - 1
            BorderStyle_Chenge(col(j), 1)
        Next

        Status1 = New UserControl
        With Status1.Controls
            .Add(col(0))
            .Item(0).Left = 0
            .Item(0).Top = 0
            ' Cells are chained left to right, each starting at the previous cell's Right.
            For j As Integer = 1 To col.Length - 1
                .Add(col(j))
                .Item(j).Left = .Item(j - 1).Right
                .Item(j).Top = 0
            Next
            Status1.Width = .Item(col.Length - 1).Left + .Item(col.Length - 1).Width
            Status1.Height = .Item(0).Height

            'CheckBoxチェックイベント追加
            Dim f As Boolean = False
            ' Scans the check cell's children from last to first. Every check box gets
            ' ChkExeChange. The first one met, which is the last child, is registered in _Execute.
            ' Each other box is flipped and flipped back: Checked ends as it was, but
            ' CheckedChanged is raised twice through the handler just attached.
            For j = .Item(Result1).Controls.Count - 1 To 0 Step -1
                If TypeOf (.Item(Result1).Controls.Item(j)) Is CheckBox Then
                    AddHandler CType(.Item(Result1).Controls.Item(j), CheckBox).CheckedChanged, AddressOf ChkExeChange
                    If Not (f) Then
                        _Execute.Add(CType(.Item(Result1).Controls.Item(j), CheckBox))
                        f = True
                    Else
                        With CType(.Item(Result1).Controls.Item(j), CheckBox)
                            .Checked = .Checked Xor b
                            .Checked = .Checked Xor b
                        End With

                    End If
                End If
            Next
            ' Clicking the number cell selects the row through LblNoClick.
            AddHandler .Item(0).Click, AddressOf LblNoClick

            '色クリックイベント追加
            AddHandler .Item(ClrName).Click, AddressOf LblClrClick

            'エラー層クリックイベント追加
            AddHandler .Item(Erro1).Click, AddressOf LblError1Click

            '結果クリックイベント追加
            AddHandler .Item(Result2).Click, AddressOf LblResult1Click
            ' Hover and leave change the colour only when exe(0) is positive; see LblResult1Hover.
            AddHandler .Item(Result2).MouseHover, AddressOf LblResult1Hover
            AddHandler .Item(Result2).MouseLeave, AddressOf LblResult1Leave
        End With

    End Function
    ''' <summary>
    ''' Gives a TextBox, Label or Panel a FixedSingle border; other control types are left as they
    ''' are.
    ''' </summary>
    Private Sub BorderStyle_Chenge(ByRef item As Control, ByRef BS As Integer)
        If TypeOf (item) Is TextBox Then
            CType(item, TextBox).BorderStyle = BorderStyle.FixedSingle
        ElseIf TypeOf (item) Is Label Then
            CType(item, Label).BorderStyle = BorderStyle.FixedSingle
        ElseIf TypeOf (item) Is Panel Then
            CType(item, Panel).BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    ''' <summary>
    ''' Builds the DRC3 row at 1-based position count, refreshing the CheckList copy from DRC3
    ''' first. For n = CheckList.count the cell array has 4 + 2n slots: number, check, min, max,
    ''' then n error-layer cells, then n result cells. Example: n = 3 gives ten cells, with errors
    ''' at 4 to 6 and results at 7 to 9. A one-line row uses ErrLay(0); multi-line rows use
    ''' ErrLay(1) to ErrLay(n), matching how the click handlers turn a cell's Top into an index.
    ''' </summary>
    Private Function Status3(ByVal count As Integer, ByVal Type As Integer) As UserControl
        Dim b As Boolean = True
        CheckList(count - 1).drc3.flg = DRC3(count - 1).flg
        CheckList(count - 1).drc3.exe = DRC3(count - 1).exe
        CheckList(count - 1).drc3.ErrLay = DRC3(count - 1).ErrLay
        CheckList(count - 1).drc3.value = DRC3(count - 1).value

        Dim c As New ControlList
        Dim col_Count As Integer = CheckList(count - 1).count
        Dim col(3 + col_Count * 2) As Control
        Dim i As Integer = 0

        col(i) = c.DataNo(CheckList(count - 1).No, CheckList(count - 1).count)
        i = i + 1
        col(i) = c.DataCheck(CheckList(count - 1).Name, CheckList(count - 1).drc3.flg, CheckList(count - 1).count)
        i = i + 1
        col(i) = c.DataMin(GDS(CheckList(count - 1).drc3.value(0)), CheckList(count - 1).MinEnabled, CheckList(count - 1).count)
        i = i + 1
        col(i) = c.DataMax(GDS(CheckList(count - 1).drc3.value(1)), CheckList(count - 1).MaxEnabled, CheckList(count - 1).count)
        i = i + 1
        Dim ClrNo As Integer
        Dim ErrLay As Integer
        Dim Error_Layer As String = ""
        If col_Count = 1 Then
            If CheckList(count - 1).drc3.ErrLay(0) = 0 Then
                Error_Layer = ResourcesGetString(4981)
            Else
                Error_Layer = CheckList(count - 1).drc3.ErrLay(0).ToString
            End If

            col(i) = c.DataErrorLayer(Error_Layer, CheckList(count - 1).count)
            ' Each result cell is stored n slots after its error cell and starts with resource
            ' text 4974.
            col(i + col_Count) = c.DataResult(ResourcesGetString(4974), CheckList(count - 1).count)
            i = i + 1
        Else
            For j As Integer = 1 To col_Count
                If CheckList(count - 1).drc3.ErrLay(j) = 0 Then
                    Error_Layer = ResourcesGetString(4981)
                Else
                    Error_Layer = CheckList(count - 1).drc3.ErrLay(j).ToString
                End If
                col(i) = c.DataErrorLayer(Error_Layer, 1)
                col(i + col_Count) = c.DataResult(ResourcesGetString(4974), 1)
                i = i + 1
            Next
        End If
        For j As Integer = 0 To col.Length - 1
            BorderStyle_Chenge(col(j), 1)
        Next

        Status3 = New UserControl
        ' The Name is the 1-based DRC3 position; handlers recover the DRC3 index as CInt(Name) -
        ' 1. ChkExeChange tells these rows from Status1 rows by this Name being non-empty.
        Status3.Name = CStr(count)
        With Status3.Controls
            Dim j As Integer = 0
            ' The number cell shows the overall row number, Count1 plus the DRC3 position.
            col(j).Text = (count + Count1)
            .Add(col(j))
            .Item(j).Left = 0
            .Item(j).Top = 0
            j += 1
            ClrNo = j
            col(j).Text = count.ToString
            .Add(col(j))
            .Item(j).Left = .Item(j - 1).Right
            .Item(j).Top = 0

            ' Adds a hidden help button near the right edge of the check cell, roughly centred
            ' vertically. Its hidden inner Label holds the 0-based DRC3 index (count - 1). The
            ' handlers read that label as the last child of the check cell, so it has to remain
            ' the cell's last child.
            With .Item(j).Controls
                Dim btn As Control = c.DataButton
                btn.Visible = False
                .Add(btn)
                .Item(.Count - 1).Left = .Item(0).Parent.Width - 20
                .Item(.Count - 1).Top = .Item(0).Parent.Bottom / 2 - 6 - 1
                CType(.Item(.Count - 1), Panel).Controls.Add(New Label)
                CType(.Item(.Count - 1), Panel).Controls(0).Text = (count - 1).ToString
                CType(.Item(.Count - 1), Panel).Controls(0).Visible = False
                AddHandler .Item(.Count - 1).Click, AddressOf Help
            End With

            j += 1
            Dim MinNo As Integer = j
            .Add(col(j))
            .Item(j).Left = .Item(j - 1).Right
            .Item(j).Top = 0
            j += 1
            Dim MaxNo As Integer = j
            .Add(col(j))
            .Item(j).Left = .Item(j - 1).Right
            .Item(j).Top = 0
            j += 1
            ErrLay = j
            .Add(col(j))
            .Item(j).Left = .Item(j - 1).Right
            .Item(j).Top = 0
            ' Extra error cells share the column of the first one, right of the max cell, and each
            ' stacks just below the previous one.
            For l As Integer = 1 To col_Count - 1
                .Add(col(j + l))
                .Item(j + l).Left = .Item(j - 1).Right
                .Item(j + l).Top = .Item(j + l - 1).Bottom
            Next
            ' j now points at the first result cell, which sits right of the last error cell.
            ' Later result cells stack under it in the same column, and every result label is
            ' appended to _Result in top-to-bottom order.
            j += col_Count
            .Add(col(j))
            .Item(j).Left = .Item(j - 1).Right
            .Item(j).Top = 0
            _Result.Add(CType(.Item(j), Label))
            For l As Integer = 1 To col_Count - 1
                .Add(col(j + l))
                .Item(j + l).Left = .Item(j - 1).Right
                .Item(j + l).Top = .Item(j + l - 1).Bottom
                _Result.Add(CType(.Item(j + l), Label))
            Next
            ' j ends on the last result cell, whose right edge gives the row width.
            j += col_Count - 1
            Status3.Width = .Item(j).Left + .Item(j).Width
            Status3.Height = .Item(0).Height

            'CheckBoxチェックイベント追加
            Dim f As Boolean = False
            ' Same check box wiring as in Status1, applied to the check cell at index 1.
            For l = .Item(ClrNo).Controls.Count - 1 To 0 Step -1
                If TypeOf (.Item(ClrNo).Controls.Item(l)) Is CheckBox Then
                    AddHandler CType(.Item(ClrNo).Controls.Item(l), CheckBox).CheckedChanged, AddressOf ChkExeChange
                    If Not (f) Then
                        _Execute.Add(CType(.Item(ClrNo).Controls.Item(l), CheckBox))
                        f = True
                    Else
                        With CType(.Item(ClrNo).Controls.Item(l), CheckBox)
                            .Checked = .Checked Xor b
                            .Checked = .Checked Xor b
                        End With
                    End If
                End If
            Next
            ' The number cell of these rows opens help through formDRC2 instead of selecting the
            ' row.
            AddHandler .Item(0).Click, AddressOf HelpView
            ' Controls(0) of the min and max cells is the TextBox that TxtMinChange and
            ' TxtMaxChange cast.
            AddHandler .Item(MinNo).Controls(0).TextChanged, AddressOf TxtMinChange
            AddHandler .Item(MaxNo).Controls(0).TextChanged, AddressOf TxtMaxChange

            ' The first error and result cells are wired here and the stacked ones in the loop
            ' below, all sharing the same handlers.
            AddHandler .Item(ErrLay).Click, AddressOf LblError3Click
            AddHandler .Item(ErrLay + col_Count).Click, AddressOf LblResult3Click
            AddHandler .Item(ErrLay + col_Count).MouseHover, AddressOf LblResult3Hover
            AddHandler .Item(ErrLay + col_Count).MouseLeave, AddressOf LblResult3Leave
            For l As Integer = 1 To col_Count - 1
                AddHandler .Item(ErrLay + l).Click, AddressOf LblError3Click
                AddHandler .Item(ErrLay + col_Count + l).Click, AddressOf LblResult3Click
                AddHandler .Item(ErrLay + col_Count + l).MouseHover, AddressOf LblResult3Hover
                AddHandler .Item(ErrLay + col_Count + l).MouseLeave, AddressOf LblResult3Leave
            Next

        End With
        IsInitialize = False
    End Function
    ''' <summary>
    ''' Writes the min cell into value(0) of the row's DRC3 entry. An empty box is replaced by
    ''' "0.000", which raises TextChanged again and stores 0. Text that CSng cannot parse is
    ''' replaced by the stored value, so the box reverts. Update runs unless IsInitialize is set.
    ''' </summary>
    Private Sub TxtMinChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenUC = CType(CType(CType(sender, TextBox).Parent, Panel).Parent, UserControl)
        If CType(sender, TextBox).Text = "" Then CType(sender, TextBox).Text = "0.000"
        Try
            DRC3(CInt(OpenUC.Name) - 1).value(0) = CSng(CType(sender, TextBox).Text)
        Catch ex As Exception
            CType(sender, TextBox).Text = DRC3(CInt(OpenUC.Name) - 1).value(0).ToString
        End Try
        If Not IsInitialize Then Update()
    End Sub
    ''' <summary>
    ''' Same as TxtMinChange, but for value(1) from the max cell.
    ''' </summary>
    Private Sub TxtMaxChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenUC = CType(CType(CType(sender, TextBox).Parent, Panel).Parent, UserControl)
        If CType(sender, TextBox).Text = "" Then CType(sender, TextBox).Text = "0.000"
        Try
            DRC3(CInt(OpenUC.Name) - 1).value(1) = CSng(CType(sender, TextBox).Text)
        Catch ex As Exception
            CType(sender, TextBox).Text = DRC3(CInt(OpenUC.Name) - 1).value(1).ToString
        End Try
        If Not IsInitialize Then Update()
    End Sub
    ''' <summary>
    ''' Toggles the help box for a row's hidden help button. A different open button has its border
    ''' reset and its page hidden first. A FixedSingle border means closed: the box is attached to
    ''' _Base at Top 18, 5 pixels left of the button, and page av(OpenHelpNo) is shown, with
    ''' OpenHelpNo taken from the button's hidden label. A Fixed3D border means open, so the click
    ''' closes it.
    ''' </summary>
    Private Sub Help(ByVal sender As Object, ByVal e As System.EventArgs)
        If OpenHelp IsNot Nothing And OpenHelp IsNot sender Then
            OpenHelp.BorderStyle = BorderStyle.FixedSingle
            OpenHelp = Nothing
            GBHelp.Visible = False
            GBHelp.av(OpenHelpNo).Visible = False
        End If

        If CType(sender, Panel).BorderStyle = BorderStyle.FixedSingle Then
            CType(_Base, Panel).Controls.Add(GBHelp)
            CType(sender, Panel).BorderStyle = BorderStyle.Fixed3D
            OpenHelpNo = CType(sender, Panel).Controls.Item(0).Text
            OpenHelp = CType(sender, Panel)
            GBHelp.Top = 18
            GBHelp.Left = CType(sender, Panel).Left - GBHelp.Width - 5
            GBHelp.Visible = True
            GBHelp.av(OpenHelpNo).Visible = True
        Else
            CType(sender, Panel).BorderStyle = BorderStyle.FixedSingle
            OpenHelp = Nothing
            GBHelp.Visible = False
            GBHelp.av(OpenHelpNo).Visible = False
        End If
        GBHelp.BringToFront()
    End Sub
    ''' <summary>
    ''' Passes the clicked cell's row to formDRC2.Help.
    ''' </summary>
    Private Sub HelpView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim uc = CType(sender.Parent, UserControl)
        formDRC2.Help(uc, e)
    End Sub
    ''' <summary>
    ''' Opens the error list for a DRCP row when its exe(0) is positive. The DRCP index is the
    ''' number in the row's first cell minus 1; for example, row "3" reads DRCP(2).
    ''' </summary>
    Private Sub LblResult1Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim no As Integer = OpenUC.Controls.Item(0).Text - 1
        If DRCP(no).exe(0) > 0 Then
            formDRC2.RErrList(1, no, 0, DRCP(no).ERR_Renamed, DRCP(no).exe(0))
        End If

    End Sub
    ''' <summary>
    ''' Colours a clickable result yellow, only while formDRC2 is in the Normal window state and
    ''' exe(0) is positive; LblResult1Leave sets it back to white under the same test.
    ''' </summary>
    Private Sub LblResult1Hover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If formDRC2.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim no As Integer = OpenUC.Controls.Item(0).Text - 1
        If DRCP(no).exe(0) > 0 Then
            OpenList.BackColor = Color.Yellow
        End If

    End Sub
    Private Sub LblResult1Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If formDRC2.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim no As Integer = OpenUC.Controls.Item(0).Text - 1
        If DRCP(no).exe(0) > 0 Then
            OpenList.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' Finds the sub-line of a DRC3 result cell. A one-line row uses index 0; otherwise the index
    ''' is Top / Height + 1, so the top cell is 1 and, with Height 20, a cell at Top 40 is 3. When
    ''' exe(0, no) is positive, the matching error list opens.
    ''' </summary>
    Private Sub LblResult3Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim count As Integer = CInt(OpenUC.Name) - 1
        Dim no As Integer = 0
        With OpenUC.Controls(1)
            ' The CheckList index comes from the hidden label inside the last child of the check
            ' cell.
            If Me.CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                no = 0
            Else
                no = CInt(CType(OpenList, Label).Top / CType(OpenList, Label).Height + 1)
            End If
        End With
        If DRC3(count).exe(0, no) > 0 Then
            formDRC2.RErrList(3, count, no, DRC3(count).ErrLay(no), DRC3(count).exe(0, no))
        End If
    End Sub
    ''' <summary>
    ''' Hover and leave use the same sub-line lookup as LblResult3Click and change only the back
    ''' colour.
    ''' </summary>
    Private Sub LblResult3Hover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If formDRC2.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim count As Integer = CInt(OpenUC.Name) - 1
        Dim no As Integer = 0
        With OpenUC.Controls(1)
            If Me.CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                no = 0
            Else
                no = CInt(CType(OpenList, Label).Top / CType(OpenList, Label).Height + 1)
            End If
        End With
        If DRC3(count).exe(0, no) > 0 Then
            OpenList.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub LblResult3Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If formDRC2.WindowState <> FormWindowState.Normal Then Exit Sub
        OpenList = CType(sender, Label)
        OpenUC = CType(OpenList.Parent, UserControl)
        Dim count As Integer = CInt(OpenUC.Name) - 1
        Dim no As Integer = 0
        With OpenUC.Controls(1)
            If Me.CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                no = 0
            Else
                no = CInt(CType(OpenList, Label).Top / CType(OpenList, Label).Height + 1)
            End If
        End With
        If DRC3(count).exe(0, no) > 0 Then
            OpenList.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Shows the shared error-layer list under the clicked DRCP error cell. Top adds the row's Top,
    ''' the cell's Top and Height, and the containing panel's Top to give a position in _Base. The
    ''' item whose text before ":" equals the row's ERR value is preselected.
    ''' </summary>
    Private Sub LblError1Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListErr.Visible = True
        ListData.ListErr.Size = New Size(169, 90)
        ListData.ListErr.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListErr.Left = OpenList.Location.X
        CType(_Base, Panel).Controls.Add(ListData.ListErr)
        OpenUC = CType(OpenList.Parent, UserControl)
        For j As Integer = 0 To SOU_NO_MAX - 1
            ListData.ListErr.SetSelected(j, False)
            Dim st As String = ACT_SOU_NAME(j + 1)
            st = SplitGet(st, ":")
            If Val(st) = DRCP(OpenUC.Controls(0).Text - 1).ERR_Renamed Then
                ListData.ListErr.SetSelected(j, True)
            End If
        Next
        ListData.ListErr.BringToFront()
        ListData.ListErr.Focus()
        ' This class's handlers are removed from ListErr before this cell's two are added. A
        ' reused list therefore runs only LstErr1Click of them, and RemoveHandler on a handler
        ' that is not attached does nothing.
        RemoveHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListErr.Click, AddressOf LstErr1Click
        RemoveHandler ListData.ListErr.Click, AddressOf LstErr3Click
        AddHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListErr.Click, AddressOf LstErr1Click
    End Sub
    ''' <summary>
    ''' No selection shows resource text 4981 and leaves ERR unchanged. Otherwise the first 256
    ''' ACT_SOU_NAME entries are compared with the selected text, and ERR takes the number before
    ''' ":" of each match. The cell then shows ERR through Str, which adds a leading space.
    ''' </summary>
    Private Sub LstErr1Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then
            OpenList.Text = ResourcesGetString(4981)
        Else
            For i As Integer = 0 To 255
                If ACT_SOU_NAME(i + 1) = CType(sender, ListBox).SelectedItem.ToString Then
                    Dim st As String = ACT_SOU_NAME(i + 1)
                    st = SplitGet(st, ":")
                    DRCP(OpenUC.Controls(0).Text - 1).ERR_Renamed = CShort(st)
                End If
            Next
            OpenList.Text = Str(DRCP(OpenUC.Controls(0).Text - 1).ERR_Renamed)
        End If
        OpenList.Focus()
        Update()
    End Sub
    ''' <summary>
    ''' Like LblError1Click, but for a DRC3 error cell. The list's right edge is aligned with the
    ''' cell's by shifting Left by the width difference. The preselected item is the one whose
    ''' number text equals the cell's current text.
    ''' </summary>
    Private Sub LblError3Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListErr.Visible = True
        ListData.ListErr.Size = New Size(169, 90)
        ListData.ListErr.Top = CType(CType(sender, Label).Parent, UserControl).Top + CType(sender, Label).Top + CType(sender, Label).Size.Height + CType(CType(sender, Label).Parent.Parent, Panel).Top
        ListData.ListErr.Left = CType(sender, Label).Location.X - (ListData.ListErr.Width - CType(sender, Label).Width)
        CType(_Base, Panel).Controls.Add(ListData.ListErr)
        OpenUC = CType(CType(sender, Label).Parent, UserControl)
        For j As Integer = 0 To SOU_NO_MAX - 1
            ListData.ListErr.SetSelected(j, False)
            Dim st As String = ACT_SOU_NAME(j + 1)
            st = SplitGet(st, ":")
            With OpenUC.Controls(0)
                If st = CType(OpenList, Label).Text Then
                    ListData.ListErr.SetSelected(j, True)
                End If
            End With
        Next
        ListData.ListErr.BringToFront()
        ListData.ListErr.Focus()
        RemoveHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        RemoveHandler ListData.ListErr.Click, AddressOf LstErr1Click
        RemoveHandler ListData.ListErr.Click, AddressOf LstErr3Click
        AddHandler ListData.ListErr.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListErr.Click, AddressOf LstErr3Click
    End Sub
    ''' <summary>
    ''' Stores the picked layer in ErrLay of the DRC3 entry at the sub-line index, worked out as in
    ''' LblResult3Click: 0 for a one-line row, otherwise Top / Height + 1. The DRC3 index comes from
    ''' the hidden label in the check cell. Clearing the selection only changes the cell text.
    ''' </summary>
    Private Sub LstErr3Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then
            CType(OpenList, Label).Text = ResourcesGetString(4981)
        Else
            Dim index As Integer = 0
            For i As Integer = 0 To 255
                If ACT_SOU_NAME(i + 1) = CType(sender, ListBox).SelectedItem.ToString Then
                    Dim st As String = ACT_SOU_NAME(i + 1)
                    st = SplitGet(st, ":")
                    With OpenUC.Controls(1)
                        If Me.CheckList(.Controls(.Controls.Count - 1).Controls(0).Text).count = 1 Then
                            index = 0
                        Else
                            index = CInt(CType(OpenList, Label).Top / CType(OpenList, Label).Height + 1)
                        End If
                        DRC3(.Controls(.Controls.Count - 1).Controls(0).Text).ErrLay(index) = CShort(st)
                    End With
                End If
            Next
            With OpenUC.Controls(1)
                CType(OpenList, Label).Text = DRC3(.Controls(.Controls.Count - 1).Controls(0).Text).ErrLay(index).ToString
            End With
        End If
        CType(OpenList, Label).Focus()
        If Not IsInitialize Then Update()

    End Sub
    ''' <summary>
    ''' Opens the multi-select lly list under the cell, selecting every item whose number before ":"
    ''' has a non-zero lly flag in the row's DRCP entry.
    ''' </summary>
    Private Sub LblLLayClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListLLay.Visible = True
        ListData.ListLLay.Size = New Size(169, 90)
        ListData.ListLLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListLLay.Left = OpenList.Location.X
        CType(_Base, Panel).Controls.Add(ListData.ListLLay)
        OpenUC = CType(OpenList.Parent, UserControl)
        For j As Integer = 0 To SOU_NO_MAX - 1
            ListData.ListLLay.SetSelected(j, False)
            Dim st As String = ACT_SOU_NAME(j + 1)
            st = SplitGet(st, ":")
            If DRCP(OpenUC.Controls(0).Text - 1).lly(Val(st)) <> 0 Then
                ListData.ListLLay.SetSelected(j, True)
            End If
        Next
        ListData.ListLLay.BringToFront()
        ListData.ListLLay.Focus()
        AddHandler ListData.ListLLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListLLay.Click, AddressOf LstLLayClick
    End Sub
    ''' <summary>
    ''' Rebuilds lly from the selection. First the flags for all listed numbers are cleared. Then
    ''' items are walked in order, up to 256, and matched against SelectedItems one by one; this
    ''' works because SelectedItems follows index order. Each match sets its number's flag to 1.
    ''' </summary>
    Private Sub LstLLayClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim j As Integer = 0
        Dim st As String
        For l As Integer = 0 To SOU_NO_MAX - 1
            st = ACT_SOU_NAME(l + 1)
            st = SplitGet(st, ":")
            DRCP(OpenUC.Controls(0).Text - 1).lly(Val(st)) = 0
        Next
        Dim n As Integer = 0
        Do
            If CType(sender, ListBox).SelectedItems.Count = 0 Then Exit Do
            st = ACT_SOU_NAME(n + 1)
            st = SplitGet(st, ":")
            If ListData.ListLLay.Items(n) = CType(sender, ListBox).SelectedItems(j) Then
                DRCP(OpenUC.Controls(0).Text - 1).lly(Val(st)) = 1
                Threading.Interlocked.Increment(j)
                If j >= CType(sender, ListBox).SelectedItems.Count Then
                    Exit Do
                End If
            End If
            n += 1
        Loop Until n > 255

        ' The cell lists flags 1 to 255 through Str; for example, flags 3 and 7 give " 3 7". With
        ' none set it shows a space plus resource text 5106.
        st = ""
        For l As Integer = 1 To 255
            If DRCP(OpenUC.Controls(0).Text - 1).lly(l) = 1 Then
                st += Str(l)
            End If
        Next
        If st = "" Then st = " " & ResourcesGetString(5106)
        OpenList.Text = st
        Update()
    End Sub
    ''' <summary>
    ''' Opens the ply list as wide as the cell and one item taller than its item count, with Top
    ''' clamped to 0 so it stays inside _Base.
    ''' </summary>
    Private Sub LblPlyClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListPLay.Visible = True
        ListData.ListPLay.Size = New Size(OpenList.Size.Width, ListData.ListPLay.ItemHeight * (ListData.ListPLay.Items.Count + 1))
        ListData.ListPLay.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        If ListData.ListPLay.Top < 0 Then ListData.ListPLay.Top = 0
        ListData.ListPLay.Left = OpenList.Location.X
        CType(_Base, Panel).Controls.Add(ListData.ListPLay)
        OpenUC = CType(OpenList.Parent, UserControl)
        ListData.ListPLay.BringToFront()
        ListData.ListPLay.Focus()
        AddHandler ListData.ListPLay.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListPLay.Click, AddressOf LstPlyClick
    End Sub
    ''' <summary>
    ''' ply is 1-based: list index 0 stores 1, matching the ply - 1 plane used when Status1 seeds
    ''' the gap tables.
    ''' </summary>
    Private Sub LstPlyClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CType(sender, ListBox).SelectedIndex = -1 Then Exit Sub
        DRCP(OpenUC.Controls(0).Text - 1).ply = CType(sender, ListBox).SelectedIndex + 1
        OpenList.Text = CType(sender, ListBox).SelectedItem
        OpenList.Focus()
        Update()
    End Sub
    ''' <summary>
    ''' Opens the stack list as wide as the cell, its height being the cell height times one less
    ''' than the item count.
    ''' </summary>
    Private Sub LblStackClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenList = CType(sender, Label)
        ListData.ListStack.Visible = True
        ListData.ListStack.Size = New Size(OpenList.Size.Width, OpenList.Size.Height * (ListData.ListStack.Items.Count - 1))
        ListData.ListStack.Top = CType(OpenList.Parent, UserControl).Top + OpenList.Top + OpenList.Size.Height + CType(OpenList.Parent.Parent, Panel).Top
        ListData.ListStack.Left = OpenList.Location.X
        CType(_Base, Panel).Controls.Add(ListData.ListStack)
        OpenUC = CType(OpenList.Parent, UserControl)
        ListData.ListStack.BringToFront()
        ListData.ListStack.Focus()
        AddHandler ListData.ListStack.LostFocus, AddressOf VisibleChange
        AddHandler ListData.ListStack.Click, AddressOf LstStackClick
    End Sub
    ''' <summary>
    ''' List positions map to stk codes through the table below. For example, position 0 stores 5,
    ''' the default Status1 gives new entries, and position 4 stores 0; sender is used late-bound.
    ''' </summary>
    Private Sub LstStackClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender.SelectedIndex = -1 Then Exit Sub
        Dim index As Integer() = New Integer() {5, 1, 2, 4, 0}
        DRCP(OpenUC.Controls(0).Text - 1).stk = index(sender.selectedindex)
        OpenList.Text = sender.selectedItem
        OpenList.Focus()
        Update()
    End Sub
    ''' <summary>
    ''' Flips crs with Xor 1 on each change event rather than copying Checked, so the stored value
    ''' follows the box as long as both start equal.
    ''' </summary>
    Private Sub ChkCrossChenge(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim no As Integer = CType(CType(sender, CheckBox).Parent, UserControl).Controls.Item(0).Text - 1
        DRCP(no).crs = CByte(DRCP(no).crs Xor 1)
        Update()
    End Sub
    ''' <summary>
    ''' Flips RIN with Xor 1 on each change, in the same way as ChkCrossChenge.
    ''' </summary>
    Private Sub ChkBetaChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim no As Integer = CType(CType(sender, CheckBox).Parent, UserControl).Controls.Item(0).Text - 1
        DRCP(no).RIN = CByte(DRCP(no).RIN Xor 1)
        Update()
    End Sub
    ''' <summary>
    ''' Copies the text into pnm of the row's DRCP entry on every edit.
    ''' </summary>
    Private Sub NameChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim no As Integer = CType(CType(sender, TextBox).Parent, UserControl).Controls.Item(0).Text - 1
        DRCP(no).pnm = CType(sender, TextBox).Text
        Update()
    End Sub

    ''' <summary>
    ''' Hands the 0-based DRCP index of the clicked row to the owning GenericDRCTabpage through
    ''' _ClrNo, reached as label, row, panel, tab page. It then reloads the gap window if formDRC2
    ''' marks it as shown, or marks it shown and opens it.
    ''' </summary>
    Private Sub LblClrClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(CType(CType(CType(sender, Label).Parent, UserControl).Parent, Panel).Parent, GenericDRCTabpage)._ClrNo = CType(CType(sender, Label).Parent, UserControl).Controls.Item(0).Text - 1
        If formDRC2.GapView Then
            frmPTN_Gap.ReLoadList()
        Else
            formDRC2.GapView = True
            WindowShow(frmPTN_Gap, MIRACLE_1)
        End If
        Call Update()
    End Sub
    ''' <summary>
    ''' Stores a check box change. Status1 rows have an empty Name, so the whole CheckState (0, 1 or
    ''' 2) goes to flg of that DRCP entry. Status3 rows pick a flg slot by comparing the box text
    ''' with resource texts 6399, 3745 and 3468 (slots 1 to 3, anything else slot 0) and set it to 1
    ''' or 0.
    ''' </summary>
    Private Sub ChkExeChange(ByVal sender As System.Object, ByVal e As System.EventArgs)

        OpenUC = CType(CType(sender, CheckBox).Parent.Parent, UserControl)
        If OpenUC.Name = "" Then
            Dim no As Integer = OpenUC.Controls.Item(0).Text - 1
            DRCP(no).flg = CByte(CType(sender, CheckBox).CheckState)
            Update()
        Else
            With CType(sender, CheckBox).Parent.Controls
                Dim no As Integer
                If CType(sender, CheckBox).Text = ResourcesGetString(6399) Then
                    no = 1
                ElseIf CType(sender, CheckBox).Text = ResourcesGetString(3745) Then
                    no = 2
                ElseIf CType(sender, CheckBox).Text = ResourcesGetString(3468) Then
                    no = 3
                Else
                    no = 0
                End If
                ' The DRC3 index is read from the hidden label in the last child of the check
                ' cell.
                Dim j As Integer = CInt(.Item(.Count - 1).Controls(0).Text)
                If CType(sender, CheckBox).Checked Then
                    DRC3(j).flg(no) = 1
                Else
                    DRC3(j).flg(no) = 0
                End If
            End With

            If Not IsInitialize Then Update()
        End If

    End Sub
    ''' <summary>
    ''' Keeps at most one number cell selected in _SelNo, shown white on black. Clicking the
    ''' selected cell clears it; clicking another moves the selection. formDRC2.DispMsg(0, 0) runs
    ''' on every path.
    ''' </summary>
    Private Sub LblNoClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _SelNo Is Nothing Then
            _SelNo = CType(sender, Label)
            _SelNo.BackColor = Color.Black
            _SelNo.ForeColor = Color.White
        Else
            If _SelNo Is sender Then
                '解除
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                formDRC2.DispMsg(0, 0)
                Exit Sub
            Else
                _SelNo.BackColor = Color.White
                _SelNo.ForeColor = Color.Black
                _SelNo = Nothing
                _SelNo = CType(sender, Label)
                _SelNo.BackColor = Color.Black
                _SelNo.ForeColor = Color.White
            End If
        End If
        formDRC2.DispMsg(0, 0)
    End Sub
    ''' <summary>
    ''' LostFocus handler that hides whichever popup list lost focus.
    ''' </summary>
    Private Sub VisibleChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.Visible = False
    End Sub
    ''' <summary>
    ''' Total rows: all DRCP entries followed by all DRC3 rows, the range Status accepts.
    ''' </summary>
    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return Count1 + Count3
        End Get
    End Property

    Public ReadOnly Property Count1() As Integer
        Get
            Return DRCP.Length

        End Get
    End Property
    ''' <summary>
    ''' Number of DRC3 rows, from ListData.spno; ListData is built on first use, so this works
    ''' before Colum has run.
    ''' </summary>
    Public ReadOnly Property Count3() As Integer
        Get
            If ListData Is Nothing Then ListDataInit()
            Return ListData.spno
        End Get
    End Property
    ''' <summary>
    ''' Deletes DRCP entry index (0-based) by moving every later entry down one slot and dropping
    ''' the last slot; DRC3 rows are not touched. Example: with length 4 and index 1, entry 2 moves
    ''' to 1 and 3 moves to 2, then slots 0 to 2 are kept.
    ''' </summary>
    Public Overrides Sub RemoveAt(ByVal index As Integer)
        For possision As Integer = 0 To DRCP.Length - 1
            If possision > index Then
                DRCP(possision - 1) = DRCP(possision)
            End If
        Next
        ReDim_UTILITY.DoReDim(True, DRCP, DRCP.Length - 2)
        Update()
    End Sub
    ''' <summary>
    ''' Swaps DRCP entries index1 and index2 through a temporary, then calls Update.
    ''' </summary>
    Public Overrides Sub Changed(ByVal index1 As Integer, ByVal index2 As Integer)

        Dim drc As DRCPARA = DRCP(index1)
        DRCP(index1) = DRCP(index2)
        DRCP(index2) = drc
        Update()

    End Sub
End Class
