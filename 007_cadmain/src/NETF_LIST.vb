' Lists board net entries in a list view and marks the chosen ones on the drawing window. Load
' fills LV1 from BoadFileModule.NETS. A key search (SRC_SET_LV2) or a click copies the chosen X/Y
' pairs into LV2, and MARK_DISP loads them into XX/YY, zooms to their bounding box through MAX_MIN
' and draws circle or square marks through DISP01_MARK, which Timer1 toggles to make them blink.
' When NetType is set, column 0 holds the signal, and LV1_Click gathers conduction tables for each
' selected signal, caches them in svrctb/svcntb with index ranges in SGL_IDX_BK, and hands them to
' RP_TBL and CDISP_BLOCK. DRAG_SW records whether marks are on screen and is flipped after each
' DISP01_MARK call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary.DataSetModule
Imports DataSetLibrary.FilePackage
Imports Common.Structures_MODULE

Friend Class NETF_LIST
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch item reference reused by most handlers; each one overwrites it, so its value only
    ''' means something within the call that set it.
    ''' </summary>
    Dim ITEMX As ListViewItem
    ''' <summary>
    ''' first_sw stays 0 until the first accepted keystroke in a ZH box, when back_text takes the
    ''' box's prior text; Enter and Escape reset it, so the next edit captures the text again.
    ''' </summary>
    Dim first_sw As Short
    Dim back_text As String
    ''' <summary>
    ''' Set by LV1_MouseDown outside NetType mode: 1 for a plain left click, 2 for Shift+left, 0 for
    ''' a right click or with Control held alone; LV1_ItemClick uses 1 to show only the clicked
    ''' item.
    ''' </summary>
    Dim ONE_CLICK_SW As Short
    Dim SHIFT_FROM As Single
    ''' <summary>
    ''' XX(0) holds the point count n as a Single, and XX(1..n)/YY(1..n) hold the mark coordinates;
    ''' MARK_DISP or LV1_Click fill them, MAX_MIN and DISP01_MARK read them.
    ''' </summary>
    Dim XX() As Single
    Dim YY() As Single
    ''' <summary>
    ''' D_SIZ is half the value typed into ZH(0); it is the size passed to AddCircle, or the
    ''' half-side of each square. D_TYP 0 draws circles and 1 draws squares, taken from OP1.
    ''' </summary>
    Dim D_SIZ As Single
    Dim D_TYP As Short
    ''' <summary>
    ''' Search keys from ZH(1) and ZH(2), kept after the search so the title can show them;
    ''' LV1_ItemClick also sets them from a clicked row.
    ''' </summary>
    Dim KEY1 As String
    Dim KEY2 As String
    ''' <summary>
    ''' Every caller flips this flag right after DISP01_MARK, because that routine always deletes
    ''' the MARK layer and redraws only while the flag is 0.
    ''' </summary>
    Dim DRAG_SW As Short  '' 0:NON 1:MARK
    Dim SIG As String
    ''' <summary>
    ''' Cache of conduction tables for the signals selected at the last LV1_Click: svrctb holds
    ''' svcrctb record entries and svcntb holds svccntb connection points, concatenated in SGL_BK
    ''' order.
    ''' </summary>
    Dim svrctb() As RecTbl
    Dim svcrctb As Integer
    Dim svccntb As Integer
    Dim svcntb() As ConTbl
    ''' <summary>
    ''' SGL_BK(k) names the k-th cached signal; SGL_IDX_BK(0,k) to (1,k) is its half-open range in
    ''' svrctb and (2,k) to (3,k) its range in svcntb. SGL_CNT is the number of cached signals.
    ''' </summary>
    Dim SGL_BK() As String
    Dim SGL_IDX_BK(,) As Single
    Dim SGL_CNT As Short
    ''' <summary>
    ''' Designer buttons are gathered into arrays by InitializeButtons so GetSelectedIndex can turn
    ''' a sender into an index.
    ''' </summary>
    Dim CMD(2) As System.Windows.Forms.Button
    Dim CMD_SRC(1) As System.Windows.Forms.Button
    ''' <summary>
    ''' Comparer used by LV1; COMP_READ_LV1_SET detaches it and reattaches it around bulk loading.
    ''' </summary>
    Private listViewItemSorter As ListViewItemComparer
    ''' <summary>
    ''' Counts ColumnClick calls so that only every other one acts; see LV1_ColumnClick.
    ''' </summary>
    Dim LV1_Cnt As Short

    ''' <summary>
    ''' Must run before any CMD or CMD_SRC element is used, which is why Load calls it first.
    ''' </summary>
    Private Sub InitializeButtons()
        CMD(0) = _CMD_0
        CMD(1) = _CMD_1
        CMD(2) = _CMD_2
        CMD_SRC(0) = _CMD_SRC_0
        CMD_SRC(1) = _CMD_SRC_1
    End Sub

    '-------------------------------------------------------------
    '	許可された信号名のみリストボックス表示
    '-------------------------------------------------------------
    Public Sub COMP_READ_LV1_SET()
        Dim i As Single
        Dim LIST As System.Collections.Generic.List(Of ListViewItem)
        Dim COMP_NAME As String
        Dim SIG_NAME As String

        ' Rows are collected in a list and added with one AddRange while the sorter is detached,
        ' so LV1 is not re-sorted on each insert; the sorter is reattached afterwards.
        LIST = New System.Collections.Generic.List(Of ListViewItem)
        LV1.ListViewItemSorter = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' NETS(0).X serves as the entry count; only entries 1..X with flg = 1 are listed. Each row
        ' holds the component 'ref-TAN', the signal, X, Y and the NETS index. The first two
        ' columns are swapped when NetType is set, and LV1_Click reads the NETS index back from
        ' column 4.
        With BoadFileModule.NETS(0)
            For i = 1 To .X
                If BoadFileModule.NETS(CInt(i)).flg = 1 Then
                    COMP_NAME = Trim(BoadFileModule.NETS(CInt(i)).ref_String & "-" & BoadFileModule.NETS(CInt(i)).TAN_String)
                    SIG_NAME = BoadFileModule.NETS(CInt(i)).SIG_String
                    If NetType Then
                        LIST.Add(New ListViewItem(
                                 New String() {Trim(SIG_NAME), COMP_NAME, BoadFileModule.NETS(CInt(i)).X, BoadFileModule.NETS(CInt(i)).Y, i}))
                    Else
                        LIST.Add(New ListViewItem(
                                 New String() {COMP_NAME, SIG_NAME, BoadFileModule.NETS(CInt(i)).X, BoadFileModule.NETS(CInt(i)).Y, i}))
                    End If
                End If
            Next
        End With
        LV1.Items.AddRange(LIST.ToArray())
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        LV1.ListViewItemSorter = listViewItemSorter
        LV1.ForeColor = System.Drawing.Color.Black
        LV1.Enabled = True
        ITEMX = LV1.TopItem
        ' The title is the resource prefix followed by the row count and a closing parenthesis.
        Me.Text = ResourcesGetString(2194) & CStr(LV1.Items.Count) & ")  "
    End Sub

    '-------------------------------------------------------------
    '	マーク表示
    '-------------------------------------------------------------
    Public Sub DISP01_MARK()
        Dim i As Single, DMD As Short
        Dim ln_wid As Short, FillS As Short

        ' The MARK layer is always cleared first, and new marks are added only while DRAG_SW is 0.
        ' A call with DRAG_SW = 1 therefore just erases the marks, which Timer1 uses to blink
        ' them.
        work_dw.Disp.AfterDraw.DelItem("MARK")
        If DRAG_SW = 0 Then
            ' P1's draw mode, width and fill style are saved, set for the marks and restored at
            ' the end, so later drawing keeps its settings.
            DMD = work_dw.P1DrawMode
            work_dw.P1DrawMode = 7
            ln_wid = work_dw.P1DrawWidth
            work_dw.P1DrawWidth = 1
            FillS = work_dw.P1FillStyle
            work_dw.P1FillStyle = 0
            work_dw.P1FillColor = &HFFFFFF
            ' Circles use D_SIZ directly; squares span D_SIZ on each side of the point. For
            ' example, D_SIZ 3 at (10,5) gives corners (7,2) and (13,8).
            If D_TYP = 0 Then
                For i = 1 To XX(0)
                    work_dw.Disp.AfterDraw.AddCircle("MARK", XX(i), YY(i), &HFFFFFF, D_SIZ, 1, True)
                Next i
            Else
                For i = 1 To XX(0)
                    work_dw.Disp.AfterDraw.AddRect("MARK", XX(i) - D_SIZ, YY(i) - D_SIZ, XX(i) + D_SIZ, YY(i) + D_SIZ, &HFFFFFF, 1, True)
                Next i
            End If
            work_dw.P1DrawMode = DMD
            work_dw.P1FillStyle = FillS
            work_dw.P1DrawWidth = ln_wid
        End If
    End Sub

    ''' <summary>
    ''' Takes X(0)/Y(0) as running minimums and X(1)/Y(1) as running maximums and widens them over
    ''' points 1..XX(0). It then sets the zoom factor BAI and ViewPoint and calls ZOOM_out_prc.
    ''' Callers seed the minimums high and the maximums low so the first point replaces them.
    ''' </summary>
    Private Sub MAX_MIN(ByRef X() As Single, ByRef Y() As Single)
        Dim i As Single
        Dim XA As Single, YA As Single, XX1 As Single, XX2 As Single, YY1 As Single, YY2 As Single
        Dim XC As Single, YC As Single, XD As Single

        For i = 1 To XX(0)
            If XX(i) < X(0) Then X(0) = XX(i)
            If XX(i) > X(1) Then X(1) = XX(i)
            If YY(i) < Y(0) Then Y(0) = YY(i)
            If YY(i) > Y(1) Then Y(1) = YY(i)
        Next

        XA = CSng(FileLyoutModule.MX2 - FileLyoutModule.MX1)
        YA = CSng(FileLyoutModule.MY2 - FileLyoutModule.MY1)
        XX1 = X(0)
        XX2 = X(1)
        YY1 = Y(0)
        YY2 = Y(1)
        ' The box is padded by 2 on every side, so even a single point gives a 4-by-4 box and XC
        ' and YC are never zero.
        XD = 2
        XX1 = XX1 - XD
        YY1 = YY1 - XD
        XX2 = XX2 + XD
        YY2 = YY2 + XD
        XC = XX2 - XX1
        YC = YY2 - YY1
        ' If the padded box fits inside the layout extent XA by YA, the zoom factor is simply
        ' halved.
        If XC <= XA And YC <= YA Then
            FileLyoutModule.BAI = CSng(FileLyoutModule.BAI * 0.5)
        Else
            ' Otherwise the narrower side is widened about its centre to the layout's aspect
            ' ratio. For example, XC = 24, YC = 14 and XA = YA = 20 take the else branch: XD =
            ' (24*20/20 - 14)/2 = 5, so Y is stretched by 5 on each side to give a 24-by-24 box.
            If YC / XC > YA / XA Then
                XD = (YC * XA / YA - XC) / 2
                XX1 = XX1 - XD
                XX2 = XX2 + XD
            Else
                XD = (XC * YA / XA - YC) / 2
                YY1 = YY1 - XD
                YY2 = YY2 + XD
            End If
            ' The scale then follows whichever side limits the fit in the window (w_height against
            ' w_width): the X_MIN..X_MAX or Y_MIN..Y_MAX extent divided by that side of the box,
            ' then halved.
            If (YY2 - YY1) / (XX2 - XX1) > w_height / w_width Then
                FileLyoutModule.BAI = CSng(((FileLyoutModule.Y_MAX - FileLyoutModule.Y_MIN) / (YY2 - YY1)) * 0.5)
            Else
                FileLyoutModule.BAI = CSng(((FileLyoutModule.X_MAX - FileLyoutModule.X_MIN) / (XX2 - XX1)) * 0.5)
            End If
        End If
        ' The view is centred on the padded box before the zoom is applied.
        Dim c As New System.Drawing.PointF((XX1 + XX2) / 2, (YY1 + YY2) / 2)
        FileLyoutModule.ViewPoint = c
        Miracle1_Module.ZOOM_out_prc()
    End Sub

    '-------------------------------------------------------------
    '	マークテーブルを読込み表示メイン処理
    '-------------------------------------------------------------
    Public Sub MARK_DISP()
        ' Reads LV2 into XX/YY, zooms to the points and draws the marks, leaving DRAG_SW = 1. In
        ' NetType mode it only zooms, using the XX/YY that LV1_Click has already filled.
        Dim i As Integer
        Dim X(1) As Single
        Dim Y(1) As Single

        If NetType Then
            ' In both branches, &H1869F and its negative seed the min/max pair, so any coordinate
            ' inside that range replaces them in MAX_MIN.
            X(0) = &H1869F
            Y(0) = &H1869F
            X(1) = -&H1869F
            Y(1) = -&H1869F
            MAX_MIN(X, Y)
            Exit Sub
        End If
        ' The call erases the marks now shown, and resetting DRAG_SW to 0 is what lets the later
        ' DISP01_MARK call draw again.
        If DRAG_SW = 1 Then
            Call DISP01_MARK()
            DRAG_SW = 0
        End If
        ' With no points nothing changes, not even the zoom.
        If LV2.Items.Count = 0 Then
            Exit Sub
        End If
        If OP1(0).Checked = True Then
            D_TYP = 0
        Else
            D_TYP = 1
        End If
        ' ZH(0) may carry the leading spaces added by ZH_Leave; Val skips them.
        D_SIZ = CSng(Val(ZH(0).Text) / 2)
        Dim TEMP_CNT As Integer = CInt(LV2.Items.Count)
        ' Arrays are sized count+1 because element 0 holds the count.
        ReDim XX(TEMP_CNT), YY(TEMP_CNT)
        XX(0) = TEMP_CNT
        For i = 1 To CInt(LV2.Items.Count)
            ' LV2's item text is X and subitem 1 is Y, as SRC_SET_LV2 and LV1_ItemClick add them.
            ITEMX = LV2.Items.Item(i - 1)
            XX(i) = CSng(Val(LV2.Items.Item(i - 1).Text))
            YY(i) = CSng(Val(ITEMX.SubItems(1).Text))
        Next

        X(0) = &H1869F
        Y(0) = &H1869F
        X(1) = -&H1869F
        Y(1) = -&H1869F
        MAX_MIN(X, Y)
        Call DISP01_MARK()
        DRAG_SW = 1
    End Sub

    '-------------------------------------------------------------
    '	リスボックに登録される部品名、信号名を見つける処理
    '-------------------------------------------------------------
    Public Sub SRC_SET_LV2()
        ' Filters LV1 by the component key in ZH(1) and the signal key in ZH(2). Each matching row
        ' is selected and its X and Y are copied into LV2, then the points are shown through
        ' CMD_Click(CMD(1)). An empty key matches every row.
        Dim K As Integer
        Dim cnt, i, j As Short
        Dim xx1 As Short
        Dim xx2 As Short
        Dim x_str, y_str As String

        LV2.Items.Clear()

        KEY1 = Trim(ZH(1).Text)
        ' A trailing '-' is dropped, so 'U12-' searches the same as 'U12'; a lone '-' is kept.
        If Len(KEY1) > 1 And VB.Right(KEY1, 1) = "-" Then
            KEY1 = VB.Left(KEY1, Len(KEY1) - 1)
        End If
        KEY2 = Trim(ZH(2).Text)
        For K = 0 To LV1.Items.Count - 1
            ITEMX = LV1.Items.Item(K)
            ''検索キーサーチ
            If KEY1 = "" Then
                i = 1
            Else
                ' A key containing '-' must equal the whole component text. Otherwise the row's
                ' text before its first '-' must equal the key: the length check and the
                ' InStr-at-1 check together mean that key 'U12' matches 'U12-3' but not 'U1-3' or
                ' 'U123-1'. Rows without '-' never match.
                i = InStr(1, LV1.Items(K).Text, "-")
                j = InStr(1, KEY1, "-")
                If j > 0 Then
                    If KEY1 = LV1.Items(K).Text Then
                        i = 1
                    Else

                        i = 0
                    End If
                Else
                    If i - 1 <> Len(KEY1) Then
                        i = 0
                    Else
                        i = InStr(1, LV1.Items(K).Text, KEY1)
                        If i > 1 Then i = 0
                    End If
                End If
            End If
            If i Then
                ''''' 信号名検索
                If KEY2 = "" Then
                    i = 1
                Else
                    ' The signal key must match the whole signal text: it must have the same
                    ' length and be found at position 1.
                    If Len(ITEMX.SubItems(1).Text) <> Len(KEY2) Then
                        i = 0
                    Else
                        i = InStr(1, ITEMX.SubItems(1).Text, KEY2)
                        If i > 1 Then i = 0
                    End If
                End If
                If i Then
                    ' Selecting the row in LV1 raises ItemSelectionChanged, so LV1_ItemClick also
                    ' runs for each match.
                    Me.LV1.Items(K).Selected = True
                    ITEMX = LV1.Items(K)
                    x_str = ITEMX.SubItems(2).Text
                    y_str = ITEMX.SubItems(3).Text
                    ' When the new item has only its text, Y is inserted as subitem 1.
                    ITEMX = LV2.Items.Add(x_str)
                    If ITEMX.SubItems.Count > 1 Then
                        ITEMX.SubItems(1).Text = y_str
                    Else
                        ITEMX.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, y_str))
                    End If
                End If
            End If
        Next
        ' With no hit the user is told, and the zoom and title are left as they were, although LV2
        ' has already been cleared.
        If Me.LV2.Items.Count = 0 Then
            Call MsgBox(ResourcesGetString(5902))

            Exit Sub
        End If
        ' Uses the display button's path, so search results are zoomed to, marked and blinked
        ' exactly as after a manual click.
        Call CMD_Click(Me.CMD(1), New System.EventArgs())
        Me.Text = ResourcesGetString(2194) & CStr(Me.LV1.Items.Count) & ")   " & KEY1 & " " & KEY2
    End Sub

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' Checking the box starts the blink timer at once; Timer1_Tick also stops itself when it
        ' finds the box cleared.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.Timer1.Enabled = True
        Else
            Me.Timer1.Enabled = False
        End If
    End Sub

    Private Sub CMD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_0.Click, _CMD_1.Click, _CMD_2.Click
        ' CMD(0) opens the search panel, CMD(1) shows marks for LV2 and CMD(2) closes the form.
        ' Any runtime error jumps to the end label, and the rest of the case is skipped without
        ' notice.
        Dim Index As Short = GetSelectedIndex(eventSender, CMD)
        On Error GoTo ERR_CMD_Click
        Select Case Index
            Case 0

                ' Opening the search locks LV1, the buttons and the frames until CMD_SRC_Click
                ' restores them. The search button stays off until ZH_Leave enables it after a key
                ' field is left.
                Me.LV1.FocusedItem = Nothing
                Me.LV1.Enabled = False
                Me.KEY_SRC.Visible = True
                Me.CMD_SRC(0).Enabled = False

                Dim j As Short
                For j = 1 To 2
                    Me.ZH(j).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                    ' Key fields are reset to grey with three spaces, which Trim in SRC_SET_LV2
                    ' turns back into an empty key.
                    Me.ZH(j).Text = "   "
                Next j

                For j = 0 To 2
                    Me.CMD(j).Enabled = False
                    Me.FR1(j).Enabled = False
                Next

            Case 1
                ' MARK_DISP leaves DRAG_SW at 1, matching the marks just drawn, and the timer
                ' toggles from that state.
                Call MARK_DISP()
                If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Me.Timer1.Enabled = True
                End If
                Me.Text = ResourcesGetString(2194) & CStr(Me.LV1.Items.Count) & ")   " & KEY1 & " " & KEY2
                Call work_dw.RefreshPicture(0, True)
                Call work_dw.P1.Focus()

            Case 2
                ' The form is hidden and pending messages are pumped twice before Close;
                ' FormClosed then erases any marks and clears mini_win_ON(20).
                Me.Visible = False
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                Me.Close()

        End Select
ERR_CMD_Click:
    End Sub

    Private Sub CMD_SRC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_SRC_0.Click, _CMD_SRC_1.Click
        ' Index 0 runs the search and index 1 cancels; both re-enable LV1, the buttons and the
        ' frames, and hide the panel.
        Dim Index As Short = GetSelectedIndex(eventSender, CMD_SRC)

        If Index = 0 Then
            Call SRC_SET_LV2()
        End If

        Me.LV1.Enabled = True
        Me.KEY_SRC.Visible = False

        Dim i As Short
        For i = 0 To 2
            Me.CMD(i).Enabled = True
            Me.FR1(i).Enabled = True
        Next
    End Sub

    Private Sub NETF_LIST_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub NETF_LIST_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' InitializeButtons must come before anything that indexes CMD or CMD_SRC, including
        ' NETF_LIST_InitString.
        InitializeButtons()

        ' 列ヘッダクリックによるソート機能
        AddHandler LV1.ColumnClick, AddressOf LV1_ColumnClick

        ' LV1 is wired to LV1_ColumnClick both by the AddHandler above and by its Handles clause,
        ' so every header click runs that handler twice. The column modes give two text columns,
        ' integer X and Y, and the Doudle mode for the NETS index column.
        listViewItemSorter = New ListViewItemComparer()

        ' 各列をソートする方法を定義
        listViewItemSorter.ColumnModes(New ListViewItemComparer.ComparerMode() {
                                                    ListViewItemComparer.ComparerMode.String,
                                                    ListViewItemComparer.ComparerMode.String,
                                                    ListViewItemComparer.ComparerMode.Integer,
                                                    ListViewItemComparer.ComparerMode.Integer,
                                                    ListViewItemComparer.ComparerMode.Doudle
                                                 })

        LV1.ListViewItemSorter = listViewItemSorter

        Call NETF_LIST_InitString()
        SetCharset(Me)
        ' The form is placed at the lower-right of Miracle_1 and moved again once its height is
        ' final.
        Me.Top = Miracle_1.Height - Me.Height
        Me.Left = Miracle_1.Width - Me.Width
        DRAG_SW = 0
        COMP_READ_LV1_SET()
        ' In NetType mode the search, mark-type and display controls are hidden, multi-select is
        ' not turned off, and the list is sorted by signal name. txtSig and lblSig take the space
        ' freed by moving the buttons up 49 units.
        If NetType Then
            Me.FR1(0).Visible = False
            Me.FR1(1).Visible = False
            Me.FR1(2).Visible = False
            Me.CMD(1).Visible = False
            Me.CMD(0).Visible = False
            LV1.FullRowSelect = True
            LV1.HideSelection = False
            LV1.Columns(0).Text = ResourcesGetString(3086)
            LV1.Columns(1).Text = ResourcesGetString(6328)
            LV1.Columns(1).Width = 100
            LV1.Columns(2).Width = 100
            listViewItemSorter.Column = 0
            LV1.Sorting = SortOrder.Ascending
            LV1.Sort()
            Dim sabun As Single
            sabun = 49
            Me.CMD(0).Top = Me.CMD(0).Top - sabun
            Me.CMD(2).Top = Me.CMD(2).Top - sabun
            Me.lblSig.Top = Me.CMD(2).Top + 4
            lblSig.Visible = True
            Me.txtSig.Top = Me.CMD(2).Top + 2
            txtSig.Visible = True
            SIG = ""
        Else
            ' Outside NetType mode only one row can be selected at a time.
            LV1.MultiSelect = False
        End If
        ' The height is cut so that the client area ends at the bottom of CMD(2).
        Me.Height = Me.Height - Me.ClientRectangle.Height + Me.CMD(2).Top + Me.CMD(2).Height
        Me.Top = Miracle_1.Height - Me.Height

        ' mini_win_ON(20) records that this window is shown; FormClosed sets it back to Hide.
        mini_win_ON(20) = ShowStatus.Show
    End Sub

    Private Sub NETF_LIST_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Marks still shown are erased here, so they do not stay on the drawing after the form
        ' closes.
        If DRAG_SW = 1 Then
            Call DISP01_MARK()
            DRAG_SW = 0
        End If
        mini_win_ON(20) = ShowStatus.Hide
    End Sub

    Private Sub LV1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LV1.Click
        Dim i As Integer
        Dim j As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim K As Integer
        Dim Cnt As Integer
        Dim NET_Str() As String
        Dim TANA() As Integer
        Dim tcode As Integer
        Dim Sgl_cd As Single
        Dim bin_cd As Single
        Dim SGL_RP(,) As Single
        Dim svccnttmp As Integer
        Dim svcrctbtmp As Single
        Dim svrctbtmp() As RecTbl
        Dim svcntbtmp() As ConTbl

        Dim xa As Single, ya As Single
        Dim DISP_FLG As Short

        ' Acts only in NetType mode. For the distinct signal names selected in LV1, it builds
        ' concatenated record and connection tables, reusing slices cached from the previous click
        ' and calling GetConduction only for names not cached. It then zooms to the connection
        ' points and passes the records to RP_TBL and CDISP_BLOCK.
        If NetType Then
            ' Blocks shown from the previous RP_TBL are passed to CDISP_BLOCK with mode 0 before
            ' the table is rebuilt.
            If DRAG_FF_SW = 1 Or RP_TBL_CNT >= 0 Then
                DISP_FLG = 0
                Call CDISP_BLOCK(DISP_FLG, RP_TBL_CNT + 1, 0, 0, 0)
            End If
            work_dw.P1.Cursor = Cursors.WaitCursor
            With LV1
                ' Several selected rows can share a signal name; only the first of each name is
                ' kept, together with its NETS index from column 4 for GetConduction.
                ReDim NET_Str(.Items.Count - 1), TANA(.Items.Count - 1)
                Cnt = 0
                For i = 0 To .Items.Count - 1
                    If .Items.Item(i).Selected Then
                        ITEMX = LV1.Items.Item(i)
                        j = 0
                        For ii = 0 To Cnt - 1
                            If ITEMX.Text = NET_Str(ii) Then
                                j = 1
                                Exit For
                            End If
                        Next
                        If j = 0 Then
                            NET_Str(Cnt) = ITEMX.Text
                            TANA(Cnt) = Val(ITEMX.SubItems.Item(4).Text)
                            Cnt = Cnt + 1
                        End If
                    End If
                Next
                If Cnt > 0 Then
                    ReDim Preserve NET_Str(Cnt - 1), TANA(Cnt - 1)
                    ReDim SGL_RP(3, Cnt - 1)
                Else
                    ' With nothing selected, the cache is emptied by setting SGL_CNT to 0 and
                    ' NET_VWIE's timer is stopped, while RP_TBL and XX/YY are left as they are.
                    If SGL_CNT > 0 Then
                        NET_VWIE.Timer1.Enabled = False
                    End If
                    SGL_CNT = 0
                    work_dw.P1.Cursor = ResourcesGetCursor("Cursor0.cur")
                    ' Cursor0.cur is used unless it comes back as the default cursor while DMPoint
                    ' is 1, in which case WCursor is used.
                    If work_dw.P1.Cursor = Cursors.Default And DMPoint = 1 Then
                        work_dw.P1.Cursor = WCursor
                    End If
                    Exit Sub
                End If
                tcode = 0
                ReDim svrctbtmp(0)
                svccnttmp = 0
                ReDim svcntbtmp(0)
                For i = 0 To Cnt - 1
                    K = -1
                    For j = 0 To SGL_CNT - 1
                        If SGL_BK(j) = NET_Str(i) Then
                            K = j
                            Exit For
                        End If
                    Next
                    ' SGL_RP records each name's start and end in the new record table (rows 0 and
                    ' 1) and in the new connection table (rows 2 and 3). For example, if the first
                    ' name brings 3 records and 5 points and the second brings 2 and 4, the ranges
                    ' are 0-3 and 0-5, then 3-5 and 5-9.
                    SGL_RP(0, i) = tcode
                    SGL_RP(2, i) = svccnttmp
                    If K < 0 Then
                        ' A name that is not cached is looked up with GetConduction, whose result
                        ' is read from mdlPTN_Input.rctb/crctb and cntb/ccntb. Each ReDim Preserve
                        ' keeps one spare slot beyond the entries copied.
                        GetConduction(TANA(i), 0)
                        ReDim Preserve svrctbtmp(tcode + mdlPTN_Input.crctb)
                        For j = 0 To mdlPTN_Input.crctb - 1
                            svrctbtmp(tcode + j) = mdlPTN_Input.rctb(j)
                        Next j
                        tcode = tcode + mdlPTN_Input.crctb
                        ReDim Preserve svcntbtmp(svccnttmp + mdlPTN_Input.ccntb)
                        For j = 0 To mdlPTN_Input.ccntb - 1
                            svcntbtmp(svccnttmp + j) = mdlPTN_Input.cntb(j)
                        Next j
                        svccnttmp = svccnttmp + mdlPTN_Input.ccntb
                    Else
                        ' A cached name is copied from its slice of the previous svrctb/svcntb,
                        ' and crctb/ccntb are overwritten with the slice lengths.
                        mdlPTN_Input.crctb = CInt(SGL_IDX_BK(1, K) - SGL_IDX_BK(0, K))
                        ReDim Preserve svrctbtmp(tcode + mdlPTN_Input.crctb)
                        For j = 0 To mdlPTN_Input.crctb - 1
                            svrctbtmp(tcode + j) = svrctb(CInt(SGL_IDX_BK(0, K) + j))
                        Next j
                        tcode = tcode + mdlPTN_Input.crctb
                        mdlPTN_Input.ccntb = CInt(SGL_IDX_BK(3, K) - SGL_IDX_BK(2, K))
                        ReDim Preserve svcntbtmp(svccnttmp + mdlPTN_Input.ccntb)
                        For j = 0 To mdlPTN_Input.ccntb - 1
                            svcntbtmp(svccnttmp + j) = svcntb(CInt(SGL_IDX_BK(2, K) + j))
                        Next j
                        svccnttmp = svccnttmp + mdlPTN_Input.ccntb
                    End If
                    SGL_RP(1, i) = tcode
                    SGL_RP(3, i) = svccnttmp
                Next i

                ' The cache is replaced by this selection only, so names deselected now are
                ' fetched again with GetConduction the next time they are selected.
                SGL_CNT = CShort(Cnt)
                ReDim SGL_BK(SGL_CNT - 1), SGL_IDX_BK(3, SGL_CNT - 1)
                For i = 0 To SGL_CNT - 1
                    SGL_BK(i) = NET_Str(i)
                    For j = 0 To 3
                        SGL_IDX_BK(j, i) = SGL_RP(j, i)
                    Next j
                Next i

                ' The temporary tables become the new cache; svrctb and svcntb are sized one above
                ' their counts.
                svcrctb = tcode
                svccntb = svccnttmp
                ReDim svrctb(svcrctb), svcntb(svccntb)
                For j = 0 To tcode - 1
                    svrctb(j) = svrctbtmp(j)
                Next j
                For j = 0 To svccnttmp - 1
                    svcntb(j) = svcntbtmp(j)
                Next j
            End With

            ' When the shared connection count is non-zero, both shared counts are zeroed and the
            ' ConPnt layer is deleted.
            If mdlPTN_Input.ccntb > 0 Then
                mdlPTN_Input.crctb = 0
                mdlPTN_Input.ccntb = 0
                work_dw.Disp.AfterDraw.DelItem("ConPnt")
            End If

            work_dw.P1.Cursor = ResourcesGetCursor("Cursor0.cur")
            If work_dw.P1.Cursor = Cursors.Default And DMPoint = 1 Then
                work_dw.P1.Cursor = WCursor
            End If

            ' RP_TBL_CNT stays -1 while MARK_DISP zooms to the connection points. It is then set
            ' to the record count as RP_TBL is filled with five fields per record and drawn by
            ' CDISP_BLOCK in mode 1.
            If svcrctb > 0 Then
                RP_TBL_CNT = -1
                ' XX/YY take every connection point with the count in element 0, the layout
                ' MARK_DISP expects.
                ReDim XX(svccntb), YY(svccntb)

                XX(0) = svccntb
                For j = 0 To XX(0) - 1
                    XX(j + 1) = CSng(svcntb(j).X)
                    YY(j + 1) = CSng(svcntb(j).Y)
                Next j
                MARK_DISP()

                RP_TBL_CNT = svcrctb - 1
                ReDim_UTILITY.DoReDim(RP_TBL, CInt(RP_TBL_CNT), False)

                For j = 0 To svcrctb - 1
                    RP_TBL(j).p(0) = svrctb(j).fid
                    RP_TBL(j).p(1) = svrctb(j).bsr
                    RP_TBL(j).p(2) = svrctb(j).ber
                    RP_TBL(j).p(3) = svrctb(j).psr
                    RP_TBL(j).p(4) = svrctb(j).PER
                Next j
                DRAG_FF_SW = 1
                Call CDISP_BLOCK(1, RP_TBL_CNT + 1, 0, 0, 0)
                NET_VWIE.Timer1.Enabled = True
            Else
                ' With no records, the six NET_VWIE labels are blanked.
                For j = 0 To 5
                    NET_VWIE.LB(j).Text = ""
                Next j
            End If
            work_dw.P1.Focus()
            work_dw.RP_SourceReDraw = True
            Call work_dw.RefreshPicture(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Only columns 0 to 3 sort; the index column is ignored. Because the handler runs twice per
    ''' click, odd counts act and even counts reset LV1_Cnt to 0. Clicking the sorted column again
    ''' flips its order, while a new column is sorted in the current order.
    ''' </summary>
    Private Sub LV1_ColumnClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles LV1.ColumnClick

        ' クリックする段の見出しを得る
        Dim col As ColumnHeader = LV1.Columns(eventArgs.Column)

        If col.Index < 4 Then
            LV1_Cnt += 1
            If LV1_Cnt Mod 2 = 1 Then
                If listViewItemSorter.Column = col.Index Then
                    If listViewItemSorter.Order = SortOrder.Ascending Then
                        listViewItemSorter.Order = SortOrder.Descending
                    Else
                        listViewItemSorter.Order = SortOrder.Ascending
                    End If
                Else
                    ' 新しいソート列（ソートされていない）でユーザーがクリック
                    listViewItemSorter.Column = col.Index
                End If
                ' 結果をソート
                LV1.Sort()
            Else
                LV1_Cnt = 0
                Exit Sub
            End If
        End If
    End Sub

    Private Sub LV1_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
        ' Runs for each select and each deselect. Any runtime error resumes at the next statement,
        ' so a failure does not stop the handler partway.
        On Error GoTo LV1_Clk_ERR
        Dim LV0 As System.Windows.Forms.ListView
        Dim i As Integer
        Dim j As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim K As Integer
        Dim Cnt As Integer
        Dim NET_Str() As String
        Dim TANA() As Integer
        Dim tcode As Integer
        Dim Sgl_cd As Single
        Dim bin_cd As Single
        Dim SGL_RP(,) As Single
        Dim svccnttmp As Integer
        Dim svcrctbtmp As Single
        Dim svrctbtmp() As RecTbl
        Dim svcntbtmp() As ConTbl
        Dim SEL_ITEM As System.Windows.Forms.ListViewItem
        Dim x_str, y_str As String
        Dim s As Integer, Start As Integer, Ends As Integer
        Dim EndFlg As Boolean

        Dim xa As Single, ya As Single
        Dim i1 As Short


        ' In NetType mode this repeats LV1_Click's collection of distinct selected names and its
        ' table build, but only into local arrays, calling GetConduction for names not cached.
        ' SGL_BK, svrctb, svcntb, RP_TBL and the marks are not changed here, except that SGL_CNT
        ' is reset when nothing is selected.
        If NetType Then
            If DRAG_FF_SW = 1 Or RP_TBL_CNT >= 0 Then
                i1 = 0
                Call CDISP_BLOCK(i1, RP_TBL_CNT + 1, 0, 0, 0)

            End If
            work_dw.P1.Cursor = Cursors.Arrow
            LV0 = LV1
            ReDim NET_Str(LV0.Items.Count), TANA(LV0.Items.Count)
            Cnt = 0
            For i = 0 To LV0.Items.Count - 1
                If LV0.Items.Item(i).Selected Then
                    SEL_ITEM = LV0.Items.Item(i)
                    j = 0
                    For ii = 0 To Cnt - 1
                        If SEL_ITEM.Text = NET_Str(ii) Then
                            j = 1
                            Exit For
                        End If
                    Next ii
                    If j = 0 Then
                        NET_Str(Cnt) = SEL_ITEM.Text
                        TANA(Cnt) = Val(SEL_ITEM.SubItems.Item(4).Text)
                        Cnt = Cnt + 1
                    End If
                End If
            Next i
            If Cnt > 0 Then
                ReDim Preserve NET_Str(Cnt - 1), TANA(Cnt - 1)
                ReDim SGL_RP(3, Cnt - 1)
            Else
                If SGL_CNT > 0 Then
                    NET_VWIE.Timer1.Enabled = False
                End If
                SGL_CNT = 0
                work_dw.P1.Cursor = Cursors.Arrow
                Exit Sub
            End If
            tcode = 0
            ReDim svrctbtmp(0)
            svccnttmp = 0
            ReDim svcntbtmp(0)
            For i = 0 To Cnt - 1
                K = -1
                For j = 0 To SGL_CNT - 1
                    If SGL_BK(j) = NET_Str(i) Then
                        K = j
                        Exit For
                    End If
                Next j
                SGL_RP(0, i) = tcode
                SGL_RP(2, i) = svccnttmp
                If K < 0 Then
                    GetConduction(TANA(i), 0)

                    ReDim Preserve svrctbtmp(tcode + mdlPTN_Input.crctb)
                    For j = 0 To mdlPTN_Input.crctb - 1
                        svrctbtmp(tcode + j) = mdlPTN_Input.rctb(j)
                    Next j
                    tcode = tcode + mdlPTN_Input.crctb
                    ReDim Preserve svcntbtmp(svccnttmp + mdlPTN_Input.ccntb)
                    For j = 0 To mdlPTN_Input.ccntb - 1
                        svcntbtmp(svccnttmp + j) = mdlPTN_Input.cntb(j)
                    Next j
                    svccnttmp = svccnttmp + mdlPTN_Input.ccntb
                Else
                    mdlPTN_Input.crctb = CInt(SGL_IDX_BK(1, K) - SGL_IDX_BK(0, K))
                    ReDim Preserve svrctbtmp(tcode + mdlPTN_Input.crctb)
                    For j = 0 To mdlPTN_Input.crctb - 1
                        svrctbtmp(tcode + j) = svrctb(CInt(SGL_IDX_BK(0, K) + j))
                    Next j
                    tcode = tcode + mdlPTN_Input.crctb
                    mdlPTN_Input.ccntb = CInt(SGL_IDX_BK(3, K) - SGL_IDX_BK(2, K))
                    ReDim Preserve svcntbtmp(svccnttmp + mdlPTN_Input.ccntb)
                    For j = 0 To mdlPTN_Input.ccntb - 1
                        svcntbtmp(svccnttmp + j) = svcntb(CInt(SGL_IDX_BK(2, K) + j))
                    Next j
                    svccnttmp = svccnttmp + mdlPTN_Input.ccntb
                End If
            Next i
            LV0 = Nothing
            Exit Sub
        End If

        ' Outside NetType mode, LV2 is rebuilt from LV1. A plain left click (ONE_CLICK_SW = 1)
        ' takes only the event's item and sets KEY1/KEY2 from it; any other click takes every
        ' selected row.
        Select Case NetType
            Case 0
                If ONE_CLICK_SW = 1 Then
                    i = Item.Index
                    ITEMX = LV1.Items(i)
                    KEY1 = LV1.Items(i).Text
                    KEY2 = ITEMX.SubItems(1).Text
                    x_str = ITEMX.SubItems(2).Text
                    y_str = ITEMX.SubItems(3).Text
                    LV2.Items.Clear()
                    ITEMX = LV2.Items.Add(x_str)
                    If ITEMX.SubItems.Count > 1 Then
                        ITEMX.SubItems(1).Text = y_str
                    Else
                        ITEMX.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, y_str))
                    End If
                Else
                    LV2.Items.Clear()
                    For i = 0 To LV1.Items.Count - 1
                        If LV1.Items(i).Selected Then
                            ITEMX = LV1.Items(i)
                            x_str = ITEMX.SubItems(2).Text
                            y_str = ITEMX.SubItems(3).Text
                            ITEMX = LV2.Items.Add(x_str)
                            If ITEMX.SubItems.Count > 1 Then
                                ITEMX.SubItems(1).Text = y_str
                            Else
                                ITEMX.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, y_str))
                            End If
                        End If
                    Next i
                End If
        End Select
        Exit Sub

LV1_Clk_ERR:
        Resume Next
    End Sub

    Private Sub LV1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles LV1.ItemSelectionChanged
        ' ItemSelectionChanged also fires on deselection, so LV1_ItemClick runs for the item that
        ' loses selection too.
        Call LV1_ItemClick(e.Item)
    End Sub

    Private Sub LV1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LV1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData divided by &H10000 gives the modifier bits: 1 for Shift, 2 for Control, 4 for
        ' Alt. Arrow keys stay with the list for navigation, and all other keys go to key_in_proc.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode < System.Windows.Forms.Keys.Left Or System.Windows.Forms.Keys.Down < KeyCode Then
            key_in_proc(KeyCode, Shift)
        End If
        KeyCode = 0
    End Sub

    Private Sub LV1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LV1.MouseDown
        ' MouseButtons divided by &H100000 gives 1 for Left and 2 for Right. ModifierKeys divided
        ' by &H10000 gives 1 for Shift, 2 for Control and 4 for Alt, so Shift = 2 means Control is
        ' held alone.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000

        If NetType = 0 Then
            If Button = 2 Or Shift = 2 Then
                ONE_CLICK_SW = 0
            ElseIf Button = 1 And Shift = 0 Then
                ONE_CLICK_SW = 1
            ElseIf Button = 1 And Shift = 1 Then
                ONE_CLICK_SW = 2
            End If
        End If
    End Sub

    Private Sub OP1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OP1.CheckedChanged
        ' The checked mark-type option is shown in red (OLE &HFF) and the other in black.
        If eventSender.Checked Then
            Dim Index As Short = OP1.GetIndex(eventSender)
            If Index = 0 Then
                OP1(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                OP1(1).ForeColor = System.Drawing.Color.Black
            Else

                OP1(1).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                OP1(0).ForeColor = System.Drawing.Color.Black
            End If
        End If
    End Sub

    Private Sub optType_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optType.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = optType.GetIndex(eventSender)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Each tick flips the marks: DISP01_MARK draws them when DRAG_SW is 0 and erases them when
        ' it is 1, then the flag is inverted to match. The timer stops when LV2 is empty or Check1
        ' is cleared, leaving the marks in whatever state this tick set.
        If LV2.Items.Count = 0 Then
            Me.Timer1.Enabled = False
            Exit Sub
        End If
        Call DISP01_MARK()
        If DRAG_SW = 1 Then
            DRAG_SW = 0
        Else
            DRAG_SW = 1
        End If
        If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Me.Timer1.Enabled = False
        End If
        Call work_dw.RefreshPicture(0, True)
    End Sub

    Private Sub txtSig_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSig.TextChanged
        ' Finds the first row whose text or any subitem starts with the typed text and scrolls it
        ' into view without selecting it, so typing does not run LV1_ItemClick.
        ITEMX = LV1.FindItemWithText(txtSig.Text, True, 0, True)
        If ITEMX Is Nothing Then
            Exit Sub
        End If
        ITEMX.EnsureVisible()

    End Sub

    Private Sub txtSig_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSig.Enter

        With txtSig
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    Private Sub ZH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZH.Enter
        Dim Index As Short = ZH.GetIndex(eventSender)
        ZH(Index).SelectionStart = 0
        ZH(Index).SelectionLength = Len(ZH(Index).Text)
    End Sub

    Private Sub ZH_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ZH.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = ZH.GetIndex(eventSender)
        Dim Text As String = ZH(Index).Text
        ' Escape puts back the text saved at the first accepted keystroke, if there is one, and
        ' re-arms first_sw for the next edit.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Len(back_text) > 0 Then
                ZH(Index).Text = back_text
                ZH(Index).SelectionStart = 0
                ZH(Index).SelectionLength = Len(ZH(Index).Text)
                first_sw = 0

            End If
        End If
    End Sub

    Private Sub ZH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ZH.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = ZH.GetIndex(eventSender)
        Dim htmp As Short

        ' Enter moves focus on: from the size field to the display button, and between the two key
        ' fields, from 1 to 2 and from 2 back to 1.
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
            Select Case Index
                Case 0
                    CMD(1).Focus()
                Case Else
                    Index = Index + 1
                    htmp = Index
                    If htmp = 3 Then

                        Index = 1
                    End If
                    ZH(Index).Focus()

            End Select
            first_sw = 0
        Else

            ' Other keys are checked by MOJI_CHECK with a mode for each field (1 for size, 3 for
            ' the component key, 4 for the signal key); a negative result rejects the key.
            Select Case Index
                Case 0
                    htmp = 1
                Case 1
                    htmp = 3
                Case 2
                    htmp = 4
            End Select
            Call MOJI_CHECK(KeyAscii, htmp)
            If htmp < 0 Then
                KeyAscii = 0
            Else

                ' Accepted input turns a key field yellow, and the first accepted key saves the
                ' field's text for Escape.
                If Index = 1 Or Index = 2 Then ZH(Index).BackColor = System.Drawing.Color.Yellow

                If first_sw = 0 Then
                    back_text = ZH(Index).Text
                    first_sw = 1
                End If
            End If
        End If
        ' A rejected key becomes character 0 and is marked Handled, so it never reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ZH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZH.Leave
        Dim Index As Short = ZH.GetIndex(eventSender)
        Dim temp As String

        ' A size above 20 is refused: after the message, control falls into the error path, which
        ' restores back_text, beeps and refocuses the field. Valid text is trimmed and prefixed
        ' with two spaces, which the later Val and Trim reads ignore, and leaving a key field
        ' enables the search button.
        On Error GoTo ERR_ZH_Lost_Focus
        temp = Trim(ZH(Index).Text)
        If Index = 0 And Val(temp) > 20 Then
            MsgBox(ResourcesGetString(3227), MsgBoxStyle.OkOnly, ResourcesGetString(1930))
        Else
            ZH(Index).Text = "  " & temp

            If Index = 1 Or Index = 2 Then CMD_SRC(0).Enabled = True
            Exit Sub
        End If
ERR_ZH_Lost_Focus:
        ZH(Index).Text = back_text
        Beep()
        ZH(Index).Focus()

    End Sub

    Private Sub NETF_LIST_InitString()
        ' On Error Resume Next lets each remaining caption be set even if one assignment fails.
        ' The column captions here follow the non-NetType layout; in NetType mode Load renames
        ' columns 0 and 1 afterwards.
        On Error Resume Next
        Me.Text = ResourcesGetString(2195)
        Me.KEY_SRC.Text = ResourcesGetString(5005)
        Me.CMD_SRC(0).Text = ResourcesGetString(5010)
        Me.CMD_SRC(1).Text = ResourcesGetString(1828)
        Me.Label4(2).Text = ResourcesGetString(3076)
        Me.Label4(0).Text = ResourcesGetString(6328)
        Me.CMD(0).Text = ResourcesGetString(5017)
        Me.Check1.Text = ResourcesGetString(5105)
        Me.Label4(1).Text = ResourcesGetString(5751)
        Me.Label2.Text = ResourcesGetString(6999)
        Me.OP1(1).Text = ResourcesGetString(5349)
        Me.OP1(0).Text = ResourcesGetString(3514)
        Me.Label1.Text = ResourcesGetString(5768)
        Me.LV1.Columns(0).Text = ResourcesGetString(6328)
        Me.LV1.Columns(1).Text = ResourcesGetString(3086)
        Me.LV1.Columns(2).Text = ResourcesGetString(4606)
        Me.LV1.Columns(3).Text = ResourcesGetString(4607)
        Me.CMD(1).Text = ResourcesGetString(6998)
        Me.CMD(2).Text = ResourcesGetString(6511)
        Me.optType(0).Text = ResourcesGetString(7439)
        Me.optType(1).Text = ResourcesGetString(7438)
        Me.lblSig.Text = ResourcesGetString(7435)
    End Sub
End Class
