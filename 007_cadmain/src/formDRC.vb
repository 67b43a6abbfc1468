' Loads three parameter tables from the DRC, DR2 and DR3 files into the shared FILE_LYOUT arrays
' and builds a three-tab form for editing them. Each file path comes from B_FILE_NAME, or from a
' given path, with its extension changed. Older record layouts are converted on read, and tables
' whose file is absent are filled with defaults. Each stored result is then moved into a
' previous-result slot. Row counts are kept in prno(1) to prno(3), and UpdFlg is set for each
' table rebuilt from defaults. DR3 rows are kept in a fixed display order by SortDRC3, which both
' InitDRC3 and UpgradeDRC3 finish with.
Option Strict Off
Option Explicit On

Imports cad_main有償版.GenericModule
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common.CadCamUtility
Partial Public Class formDRC
    Inherits System.Windows.Forms.Form

#Region "Form Load時の処理"
    Private Sub formDRC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stays True through all the page building and selection changes below, and is cleared
        ' just before the selection handler is run by hand.
        IsInitializing = True

        'ファイルネームとデータ検索用の文字列を初期化
        frmDRC_InitString()

        'キャプションの変更
        Call SetCharset(Me)
        '項目名の読み込み
        Call MENU_NAME_DISP()
        Call MSG_DISP(999)

        'ファイルの読み込み
        Call GetPrmFile()

        'コンボボックスのセット(とりあえず０を表示）
        SetSelCmd()

        frmType = gDrcType.drc3
        'タブコントロールに項目格納

        TabControl1.Width = 0
        TabControl1.Height = 300

        Dim Width As Integer

        ' Pages are added in gDrcType order, so each enum value indexes its own page;
        ' TabPages(gDrcType.drc1) only exists here if drc1 is the first index.
        TabControl1.TabPages.Add(ResourcesGetString(8322))
        TabControl1.TabPages(gDrcType.drc1).Controls.Add(New GenericDRCTabpage(New DRC1Layer, TabControl1.TabPages(gDrcType.drc1)))
        Dim vs0 As New VScrollBar
        With vs0
            .Dock = System.Windows.Forms.DockStyle.Right
        End With
        With TabControl1.TabPages(gDrcType.drc1)
            .Controls.Add(vs0)
        End With
        With vs0
            .AutoSize = True
            .LargeChange = 10
            ' The scroll bar is hidden when the page content fits inside the fixed 300-pixel tab
            ' height.
            If Me(0).Height < TabControl1.Height Then
                .Enabled = False
                .Visible = False
            Else
                ' A WinForms scroll bar can only reach Maximum - LargeChange + 1, so this Maximum
                ' lets Value reach exactly the number of rows that do not fit. For example, 40
                ' rows of 20 pixels gives (800 - 300) \ 20 = 25, so Maximum = 34 and the top
                ' reachable value is 25.
                .Maximum = ((Me(0)._Count * ROW_HEIGHT) - TabControl1.Height) \ ROW_HEIGHT + .LargeChange - 1
            End If
        End With
        AddHandler Me.GetGDRCVScroll(0).Scroll, AddressOf VScrollBar_Scroll
        AddHandler Me.GetGDRCVScroll(0).ValueChanged, AddressOf VScrollBar_Scroll

        ' The tab control widens to the widest page plus 30 pixels, which leaves room for the
        ' docked scroll bar.
        Width = Me(gDrcType.drc1).Width + 30
        If TabControl1.Width < Width Then
            TabControl1.Width = Width
        End If

        TabControl1.TabPages.Add(ResourcesGetString(8323))
        TabControl1.TabPages(gDrcType.drc2).Controls.Add(New GenericDRCTabpage(New DRC2Layer, TabControl1.TabPages(gDrcType.drc2)))
        Dim vs1 As New VScrollBar
        With vs1
            .Dock = System.Windows.Forms.DockStyle.Right
        End With
        With TabControl1.TabPages(gDrcType.drc2)
            .Controls.Add(vs1)
        End With
        ' Each page is made the current page before its content height is compared; index 0 is
        ' selected again once all three pages exist.
        TabControl1.SelectedIndex = 1
        With vs1
            .AutoSize = True
            .LargeChange = 10
            If Me(gDrcType.drc2).Height < TabControl1.Height Then
                .Enabled = False
                .Visible = False
            Else
                .Maximum = ((Me(gDrcType.drc2)._Count * ROW_HEIGHT) - TabControl1.Height) \ ROW_HEIGHT + .LargeChange - 1
            End If
        End With
        AddHandler Me.GetGDRCVScroll(gDrcType.drc2).Scroll, AddressOf VScrollBar_Scroll
        AddHandler Me.GetGDRCVScroll(gDrcType.drc2).ValueChanged, AddressOf VScrollBar_Scroll
        Width = Me(gDrcType.drc2).Width + 30
        If TabControl1.Width < Width Then
            TabControl1.Width = Width
        End If


        TabControl1.TabPages.Add(ResourcesGetString(8332))
        TabControl1.TabPages(gDrcType.drc3).Controls.Add(New GenericDRCTabpage(New DRCSpecial, TabControl1.TabPages(gDrcType.drc3)))
        Dim vs3 As New VScrollBar
        With vs3
            .Dock = System.Windows.Forms.DockStyle.Right
        End With
        With TabControl1.TabPages(gDrcType.drc3)
            .Controls.Add(vs3)
        End With
        TabControl1.SelectedIndex = 2
        With vs3
            .AutoSize = True
            .LargeChange = 10
            If Me(2).Height < TabControl1.Height Then
                .Enabled = False
                .Visible = False
            Else
                .Maximum = ((Me(2)._Count * ROW_HEIGHT) - TabControl1.Height) \ ROW_HEIGHT + vs1.LargeChange - 1
            End If
        End With
        AddHandler Me.GetGDRCVScroll(2).Scroll, AddressOf VScrollBar_Scroll
        AddHandler Me.GetGDRCVScroll(2).ValueChanged, AddressOf VScrollBar_Scroll
        Width = Me(2).Width + 30
        If TabControl1.Width < Width Then
            TabControl1.Width = Width
        End If

        ' The progress bars fill the command frame's width minus their labels, and each label sits
        ' at the right end of its bar.
        fraCommand2.Width = TabControl1.Width

        pgs_item.Width = fraCommand2.Width - lbl_item.Width
        lbl_item.Left = pgs_item.Right
        pgs_total.Width = pgs_item.Width
        lbl_total.Left = pgs_total.Right
        lbl_item.Text = ""
        lbl_total.Text = ""

        TabControl1.SelectedIndex = 0
        Panel1.Left = TabControl1.Left + TabControl1.Width
        Me.Width = Panel1.Left + Panel1.Width + 10
        Me.Top = (My.Computer.Screen.Bounds.Height - Me.Height) / 2
        ' The form is centred vertically on the screen, and horizontally within the screen width
        ' offset by MIRACLE_1's left edge.
        Me.Left = MIRACLE_1.Left + (My.Computer.Screen.Bounds.Width - Me.Width) / 2
        'メニューボタン抑止 
        Call MENU_LOCK_ON()
        ' Splits the strip into three equal tabs. For example, a width of 903 gives (900 \ 3) - 1
        ' = 299 pixels per tab.
        TabControl1.ItemSize = New System.Drawing.Size((TabControl1.Width - 3) \ 3 - 1, TabControl1.ItemSize.Height)
        IsInitializing = False
        ' The selection changes above all happened while IsInitializing was True, so the handler
        ' is called once here for the final first-page selection.
        Call TabControl1_SelectedIndexChanged(Me.TabControl1, New EventArgs)
        DispMsg(16)
        ' When this setting is 1, rows 3, 4 and 15 of the special (DR3) page are locked.
        If CInt(BF_IX(0).SP(0)) = 1 Then
            Me(gDrcType.drc3).LOCK(3)
            Me(gDrcType.drc3).LOCK(4)
            Me(gDrcType.drc3).LOCK(15)
        End If

    End Sub
    ''' <summary>
    ''' Reads the three tables in a fixed order: DRC into DRCP, DR2 into DRC2, then DR3 into DRC3.
    ''' It finishes with SetResult, so the results loaded from the files become the previous
    ''' results.
    ''' </summary>
    Private Sub GetPrmFile(Optional ByRef fp As String = "")
        ReDim_UTILITY.DoReDim(FILE_LYOUT.DRCP, 0, False)
        Dim DRCPFile As String

        If fp = "" Then
            DRCPFile = B_FILE_NAME
        Else
            DRCPFile = fp
        End If

        Dim fileName As String = FileUtility.ChangeExtention(DRCPFile, "DRC")
        If FileUtility.GetFileExists(fileName) Then
            prno(1) = CShort(FileUtility.GetFileRecodes(fileName, Len(FILE_LYOUT.DRCP(0))))
            ' A file smaller than one old-layout record is treated as unusable, and defaults are
            ' built instead.
            If FileUtility.GetFileSize(fileName, -1) >= Len(New OLD_DRCPARA) Then
                ' A size that is not a whole number of current records marks the old layout;
                ' OldArray converts it, and the count is taken from the converted array.
                If FileUtility.GetFileSize(fileName, -1) Mod Len(FILE_LYOUT.DRCP(0)) <> 0 Then
                    Dim oldDRCP As New OldArray(Of DRCPARA, OLD_DRCPARA)
                    oldDRCP.Open(fileName, FILE_LYOUT.DRCP)
                    prno(1) = CShort(FILE_LYOUT.DRCP.Count())
                Else
                    ReDim_UTILITY.DoReDim(FILE_LYOUT.DRCP, prno(1) - 1, False)
                    FileUtility.BinaryGet(fileName, FILE_LYOUT.DRCP)
                End If
            Else
                InitDRC()
            End If
        Else
            InitDRC()
        End If

        fileName = FileUtility.ChangeExtention(DRCPFile, "DR2")
        If FileUtility.GetFileExists(fileName) Then
            ReDim_UTILITY.DoReDim(FILE_LYOUT.DRC2, 0, False)
            prno(2) = CShort(FileUtility.GetFileRecodes(fileName, Len(FILE_LYOUT.DRC2(0))))
            If prno(2) <> 0 Then
                ReDim_UTILITY.DoReDim(FILE_LYOUT.DRC2, prno(2) - 1, False)
                FileUtility.BinaryGet(fileName, FILE_LYOUT.DRC2)
            End If
        Else
            ' A missing DR2 file simply leaves the table empty; no defaults are built for it.
            prno(2) = 0
        End If

        fileName = FileUtility.ChangeExtention(DRCPFile, "DR3")
        If FileUtility.GetFileExists(fileName) Then
            ReDim_UTILITY.DoReDim(FILE_LYOUT.DRC3, 0, False)
            prno(3) = CShort(FileUtility.GetFileRecodes(fileName, Len(FILE_LYOUT.DRC3(0))))
            ' Files with fewer than 18 rows are read as the old DR3 layout and upgraded. The flags
            ' are then reapplied for every row up to spno.
            If prno(3) < 18 Then
                Dim oldDRC3 As New OldArray(Of DRCPARA3, DRCPARA3_OLD)
                oldDRC3.Open(fileName, FILE_LYOUT.DRC3)
                UpgradeDRC3(FILE_LYOUT.DRC3)
                Dim i As Integer
                For i = 0 To Me.ListData.spno
                    SettingFlg(i, FILE_LYOUT.DRC3(i).flg(0))
                Next
            Else
                FileUtility.BinaryGet(fileName, FILE_LYOUT.DRC3)
                ' Rows the file lacks, up to spno + 1, are filled with defaults from index prno(3)
                ' onward.
                If prno(3) < Me.ListData.spno + 1 Then
                    InitDRC3(prno(3))
                End If
                ' CHK is each row's 1-based order key, so rows 18 and 19 with a zero key get 19
                ' and 20, matching their positions.
                If FILE_LYOUT.DRC3(18).CHK = 0 Then
                    FILE_LYOUT.DRC3(18).CHK = 19
                End If
                If FILE_LYOUT.DRC3(19).CHK = 0 Then
                    FILE_LYOUT.DRC3(19).CHK = 20
                End If
            End If
            ' Sorting runs again here even after InitDRC3 has sorted. Because SortDRC3 orders by
            ' CHK before it rearranges, the result is the same when all keys are distinct and
            ' non-zero.
            SortDRC3(FILE_LYOUT.DRC3)
            CheckFlg()
            If prno(3) < Me.ListData.spno + 1 Then
                InitDRC3(prno(3))
            End If
        Else
            InitDRC3(0)
        End If
        SetResult()
    End Sub

    ''' <summary>
    ''' For every row whose current result exe(0) is set, that result moves into exe(1) and exe(0)
    ''' becomes -1. For example, exe(0)=5 and exe(1)=-1 become exe(0)=-1 and exe(1)=5. Rows already
    ''' at -1 keep their old exe(1). DR3 rows do this for each of four columns.
    ''' </summary>
    Private Sub SetResult()
        Dim i As Integer
        Dim j As Integer

        For i = 0 To prno(1) - 1
            If FILE_LYOUT.DRCP(i).exe(0) <> -1 Then
                FILE_LYOUT.DRCP(i).exe(1) = FILE_LYOUT.DRCP(i).exe(0)
                FILE_LYOUT.DRCP(i).exe(0) = -1
            End If
        Next

        For i = 0 To prno(2) - 1
            If FILE_LYOUT.DRC2(i).exe(0) <> -1 Then
                FILE_LYOUT.DRC2(i).exe(1) = FILE_LYOUT.DRC2(i).exe(0)
                FILE_LYOUT.DRC2(i).exe(0) = -1
            End If
        Next

        For i = 0 To prno(3) - 1
            For j = 0 To 3
                If FILE_LYOUT.DRC3(i).exe(0, j) <> -1 Then
                    FILE_LYOUT.DRC3(i).exe(1, j) = FILE_LYOUT.DRC3(i).exe(0, j)
                    FILE_LYOUT.DRC3(i).exe(0, j) = -1
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Needs at least 14 rows, because order(0) to order(13) are always written.
    ''' </summary>
    Private Sub SortDRC3(ByRef _data() As DRCPARA3)
        ' Builds the display layout as a 1-based map: positions 0 to 3 take CHK 1, 2, 13 and 14;
        ' positions 4 to 13 take 3 to 12; and positions from 14 onward take 15 upward. With keys 1
        ' to 20, the final order is 1, 2, 13, 14, 3 … 12, 15 … 20.
        Dim order(_data.Length - 1) As Integer
        order(0) = 1
        order(1) = 2
        order(2) = 13
        order(3) = 14

        Dim i As Integer
        Dim j As Integer
        For i = 4 To 13
            order(i) = i - 1
        Next
        For i = 14 To order.Length - 1
            order(i) = i + 1
        Next

        Dim tmp As DRCPARA3
        ' Exchange sort by ascending CHK. Rows with CHK 0 are never moved, so the non-zero keys
        ' are sorted only among their own positions.
        For i = 0 To _data.Length - 1
            If _data(i).CHK <> 0 Then
                For j = i + 1 To _data.Length - 1
                    If _data(j).CHK <> 0 AndAlso _data(i).CHK > _data(j).CHK Then
                        tmp = _data(i)
                        _data(i) = _data(j)
                        _data(j) = tmp
                    End If
                Next
            End If
        Next

        Dim sorted(_data.Length - 1) As DRCPARA3
        For i = 0 To _data.Length - 1
            sorted(i) = _data(order(i) - 1)
        Next
        ' The ByRef parameter is replaced with the new array, so the caller's variable now refers
        ' to the reordered copy.
        _data = sorted
    End Sub

    ''' <summary>
    ''' Extends an old-layout table to spno + 1 rows. The new rows 12 and 13, keyed 13 and 14, copy
    ''' row 1's flags, error layers, layer lists and value, and have both results cleared. After
    ''' sorting, these two rows sit right after row 1.
    ''' </summary>
    Private Sub UpgradeDRC3(ByRef _data() As DRCPARA3)
        ReDim_UTILITY.DoReDim(_data, Me.ListData.spno, True)
        Dim i As Integer
        Dim j As Integer
        For i = 12 To 13
            _data(i).CHK = CByte(i + 1)
            For j = 0 To 3
                _data(i).flg(j) = _data(1).flg(j)
                _data(i).ErrLay(j) = _data(1).ErrLay(j)
                _data(i).exe(0, j) = -1
                _data(i).exe(1, j) = -1
            Next
            For j = 0 To errcol
                _data(i).lly(0, j) = _data(1).lly(0, j)
                _data(i).lly(1, j) = _data(1).lly(1, j)
            Next
            For j = 0 To 10
                _data(i).value = _data(1).value
            Next
        Next
        ' Rows from 14 onward get defaults. InitDRC3 also sets prno(3) to spno + 1, so the padding
        ' check after the upgrade finds nothing left to add.
        InitDRC3(14)
    End Sub

    ''' <summary>
    ''' Reads the current DR3 file from B_FILE_NAME, not from fn, into the shared DRC3 array, then
    ''' writes it in the old layout to fn with a dr3 extension.
    ''' </summary>
    Public Sub DownGradeDRC3(ByRef fn As String)
        Dim fileName As String
        Dim oldDRC3 As New OldArray(Of DRCPARA3, DRCPARA3_OLD)
        fileName = FileUtility.ChangeExtention(B_FILE_NAME, "DR3")
        If FileUtility.GetFileExists(fileName) Then
            ' Converts only when the file size is a whole, non-zero number of DRCPARA3 records;
            ' otherwise nothing is written to fn.
            Dim recLen As Integer = Len(New DRCPARA3)
            Dim fileSize = FileUtility.GetFileSize(fileName, -1)
            If fileSize > 0 AndAlso fileSize Mod recLen = 0 Then
                FileUtility.BinaryGet(fileName, FILE_LYOUT.DRC3)
                oldDRC3.Save(FileUtility.ChangeExtention(fn, "dr3"), FILE_LYOUT.DRC3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resizes DRC3 to spno + 1 rows and resets every row from start onward with CHK = index + 1;
    ''' rows before start are not touched. It then sorts into the display order and marks the table
    ''' changed.
    ''' </summary>
    Private Sub InitDRC3(ByVal start As Integer)
        prno(3) = CShort(Me.ListData.spno + 1)
        ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRC3, prno(3) - 1)
        Dim i As Integer
        For i = start To prno(3) - 1
            FILE_LYOUT.DRC3(i).Initialize()
            FILE_LYOUT.DRC3(i).CHK = CByte(i + 1)
        Next
        SortDRC3(FILE_LYOUT.DRC3)
        UpdFlg(3) = True
    End Sub

    ''' <summary>
    ''' Builds one default DRCP record for each polygon from 1 to PNo - 1 that no active layer (flg
    ''' 1, POJ 2) claims. The table is then trimmed to the number of records made.
    ''' </summary>
    Private Sub InitDRC()

        Dim i As Integer
        Dim polyno As Integer
        Dim poly(64) As Short
        Dim plnm1 As Integer
        Dim plnm2 As Integer
        ' The upper bound PNo - 2 gives room for PNo - 1 records, the most this loop can create.
        ReDim_UTILITY.DoReDim(FILE_LYOUT.DRCP, PL_TBL(0).PNo - 2, False)
        prno(1) = 0
        For polyno = 1 To PL_TBL(0).PNo - 1
            poly(polyno) = 0
        Next

        For i = 1 To errcol

            If TF_IX(i).flg = 1 And TF_IX(i).POJ = 2 And TF_IX(i).PNo > 0 And TF_IX(i).PNo < PL_TBL(0).PNo Then
                poly(TF_IX(i).PNo) = 1
            End If

        Next

        plnm1 = 0
        plnm2 = 0

        For polyno = 1 To PL_TBL(0).PNo - 1
            If poly(polyno) = 0 Then
                FILE_LYOUT.DRCP(prno(1)).flg = 1
                FILE_LYOUT.DRCP(prno(1)).ply = polyno

                ' Polygon 1 and the last polygon get the outline name when their P_ZOK is 1, and
                ' otherwise a numbered pattern name. Every other polygon gets its own numbered
                ' series. Str adds a leading space, so the first name ends in " 1". For example,
                ' with PNo 5, polygons 2 and 3 are numbered 1 and 2.
                Select Case polyno
                    Case 1
                        If PL_TBL(polyno).P_ZOK = 1 Then
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(6408)   '"外形"
                        Else
                            plnm1 = plnm1 + 1
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3185) & Str(plnm1)   '"補助パターン"
                        End If
                    Case PL_TBL(0).PNo - 1
                        If PL_TBL(polyno).P_ZOK = 1 Then
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3755)   '"補助外形"
                        Else
                            plnm1 = plnm1 + 1
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3185) & Str(plnm1)   '"補助パターン"
                        End If
                    Case Else
                        plnm2 = plnm2 + 1
                        FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3472) & Str(plnm2)   '"内層パターン"
                End Select
                FILE_LYOUT.DRCP(prno(1)).stk = 5

                ' A layer is checked for this polygon only if it is active on it and its L_ZOK is
                ' 2, 12, or from 31 to 140.
                For i = 1 To errcol
                    If (TF_IX(i).flg = 1 And TF_IX(i).PNo = polyno) = True And _
                     (TF_IX(i).L_ZOK = 2 Or TF_IX(i).L_ZOK = 12 Or _
                    (TF_IX(i).L_ZOK > 30 And TF_IX(i).L_ZOK < 141)) Then
                        FILE_LYOUT.DRCP(prno(1)).lly(i) = 1
                    Else
                        FILE_LYOUT.DRCP(prno(1)).lly(i) = 0
                    End If
                Next

                Dim s As Integer
                Dim j As Integer
                ' Gap and code values are copied from DRCG(0) for this polygon, using row polyno -
                ' 1, across all 36 by 11 entries.
                For s = 0 To 35
                    For j = 0 To 10
                        FILE_LYOUT.DRCP(prno(1)).gap(s, j) = DRCG(0).gap(polyno - 1, s, j)
                        FILE_LYOUT.DRCP(prno(1)).DCD(s, j) = DRCG(0).DCD(polyno - 1, s, j)
                    Next
                Next

                FILE_LYOUT.DRCP(prno(1)).crs = 0
                FILE_LYOUT.DRCP(prno(1)).RIN = 0
                FILE_LYOUT.DRCP(prno(1)).ERR_Renamed = 0
                FILE_LYOUT.DRCP(prno(1)).exe(0) = -1
                FILE_LYOUT.DRCP(prno(1)).exe(1) = -1

                prno(1) = prno(1) + 1
            End If
        Next
        ' The array is cut to the records actually made, and UpdFlg(1) marks the table as changed.
        ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRCP, prno(1) - 1)
        UpdFlg(1) = True
    End Sub

#End Region

End Class
