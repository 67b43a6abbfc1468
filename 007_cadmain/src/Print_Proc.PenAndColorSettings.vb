' Builds the pen and colour settings that this print form uses for plotter and printer output, and
' handles the dialogs that edit and store them. PenMake turns the user's pen/layer pairs into a
' per-layer pen table and copies it into the layer colour indexes. SuppressLand is called in
' pairs: 1 snapshots the board data and five Inner settings and runs a batch with changed
' settings, and 2 puts them back. The pen and colour panels edit working copies (WPen, TmpCol)
' that reach pen and PrtCol only through the Set buttons, while Cancel simply drops them.
' Parameter and pen files are loaded and saved through file dialogs that follow the wx(10) mode.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic
Imports Common

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds HPGL_Pen so that slot N holds the pen for layer N, using PenLayer/pen as a sorted
    ''' list of pairs with its count in pen(0). FP only advances when the current layer number
    ''' matches PenLayer(FP), so PenLayer must be in ascending order or later pairs are skipped.
    ''' Example: PenLayer = {3, 7}, pen(0) = 2, pen(1) = 5, pen(2) = 2 gives HPGL_Pen(3) = 5 and
    ''' HPGL_Pen(7) = 2, and every other slot stays 0.
    ''' </summary>
    Public Sub PenMake()

        '初期化
        For i As Short = 1 To 260
            ' Clears stale pens so that layers without a pair end up with pen 0.
            HPGL_Pen(i) = 0
        Next i

        'ユーザー選択設定
        Dim FP As Short = 1
        For i As Short = 1 To 260
            If PenLayer(FP) = i Then
                HPGL_Pen(i) = pen(FP)
                ' Stops once the last listed pair (index pen(0)) has been placed.
                If FP = pen(0) Then Exit For
                FP = FP + 1
            End If
        Next i

        ' Slot 260 falls back to pen 1 when no pair sets it.
        If HPGL_Pen(260) = 0 Then
            HPGL_Pen(260) = 1
        End If

        If pen(260) = 0 Then
            pen(260) = 1
        End If
        ' Each layer 1 to 255 gets its pen number as both line and fill colour.
        For i As Short = 1 To 255
            AS_TF_IX(i).L_COL = HPGL_Pen(i)
            AS_TF_IX(i).F_COL = HPGL_Pen(i)
        Next i
        ' Pen slots 256 and 257 feed index entries 270 and 271 rather than their own numbers.
        AS_TF_IX(270).L_COL = HPGL_Pen(256)
        AS_TF_IX(270).F_COL = HPGL_Pen(256)
        AS_TF_IX(271).L_COL = HPGL_Pen(257)
        AS_TF_IX(271).F_COL = HPGL_Pen(257)
    End Sub
    ''' <summary>
    ''' Called with fg 1 to take a snapshot and run the batch, then with fg 2 to restore it; any
    ''' other value does nothing. The Static arrays keep the snapshot between the two calls, so fg 2
    ''' restores whatever the last fg 1 saved.
    ''' </summary>
    Public Sub SuppressLand(ByRef fg As Short)

        Static TmpFDT() As Common.TFDATA_MODULE.TFDATA
        Static TmpFIX() As Common.BFIndex_MODULE.BFIndex
        Static TmpBDT() As Common.TFDATA_MODULE.TFDATA
        Static TmpAry(4) As Short


        Dim MAX As Integer
        Select Case fg
            Case 1
                Dim i As Integer

                'TD
                MAX = DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Count() - 1
                ' With an empty collection MAX is -1, and the copy loop below does not run.
                Common.ReDim_UTILITY.DoReDim(TmpFDT, MAX, False)
                For i = 0 To MAX
                    TmpFDT(i) = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(i)
                    ' ReleaseLock(1, ...) is applied to each live TF_DT entry right after it has
                    ' been copied into the snapshot.
                    mdlPTN_Input.ReleaseLock(1, DataSetLibrary.FilePackage.BoadFileModule.TF_DT(i))
                Next i

                'TI
                MAX = DataSetLibrary.DataSet.ActiveBoardFile().Bfix.Count() - 1
                Common.ReDim_UTILITY.DoReDim(TmpFIX, MAX, False)
                For i = 0 To MAX
                    TmpFIX(i) = DataSetLibrary.FilePackage.BoadFileModule.BF_IX(i)
                Next i

                'B
                MAX = DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.Count() - 1
                Common.ReDim_UTILITY.DoReDim(TmpBDT, MAX, False)
                For i = 0 To MAX
                    TmpBDT(i) = DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(i)
                Next i

                '退避
                TmpAry(0) = Global_Data_MODULE.InnerData
                ' The slot order 0 to 4 here must match the restore order in the fg 2 branch.
                TmpAry(1) = Global_Data_MODULE.InnerExec
                TmpAry(2) = Global_Data_MODULE.InnerSA
                TmpAry(3) = Global_Data_MODULE.InnerFT
                TmpAry(4) = Global_Data_MODULE.InnerOut

                '隠し線のセット
                Global_Data_MODULE.InnerFlag = True
                Global_Data_MODULE.InnerData = 3
                Global_Data_MODULE.InnerExec = 2
                Global_Data_MODULE.InnerSA = 0
                Global_Data_MODULE.InnerFT = 1
                Global_Data_MODULE.InnerOut = 1
                Miracle1_Module.BUHIN_HASEI_BACH(CShort(4))

                Call SetInnerSt()
                Global_Data_MODULE.InnerFlag = False
            Case 2
                '復元

                DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.FromArray(TmpFDT)
                ' FromArray replaces the live collections with the fg 1 snapshots.
                DataSetLibrary.DataSet.ActiveBoardFile().Bfix.FromArray(TmpFIX)
                DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.FromArray(TmpBDT)

                ' Drops the snapshots so the next fg 1 call starts fresh.
                TmpFDT = Nothing
                TmpFIX = Nothing
                TmpBDT = Nothing

                '退避からの復元
                Global_Data_MODULE.InnerData = TmpAry(0)
                Global_Data_MODULE.InnerExec = TmpAry(1)
                Global_Data_MODULE.InnerSA = TmpAry(2)
                Global_Data_MODULE.InnerFT = TmpAry(3)
                Global_Data_MODULE.InnerOut = TmpAry(4)


                ' MapAll and PickAll run only after both the data and the Inner settings are back.
                Call MapAll()
                Call PickAll()

        End Select

    End Sub
    ''' <summary>
    ''' Writes one title line to the plotter at the selected area. It selects the pen, sets the
    ''' character size to 0.21 by 0.3, and then places the text below Sel_XY.y1. The first failing
    ''' call (negative result) shows the same error and stops.
    ''' </summary>
    Public Sub HPGLComm(ByRef Comment As String, ByRef BAI As Single, ByRef pen As Short)
        Dim TITL_POS_X As Double, TITL_POS_Y As Double
        Dim Len1 As Short, flg As Short, Name1 As String

        If Declare_Nclstd.hp_sel(pen) < 0 Then
            Call MsgBox(ResourcesGetString(2548), MsgBoxStyle.OkOnly, ResourcesGetString(966))
            Exit Sub
        End If

        If Declare_Nclstd.hp_size(0.21, 0.3) < 0 Then
            Call MsgBox(ResourcesGetString(2548), MsgBoxStyle.OkOnly, ResourcesGetString(966))
            Exit Sub
        End If
        TITL_POS_X = DD_Data_MODULE.Sel_XY.x1
        ' The drop is scaled by BAI; for example, CommentFSize 5 with BAI 2 places the text 2.5
        ' units below y1.
        TITL_POS_Y = DD_Data_MODULE.Sel_XY.y1 - CommentFSize / BAI

        Len1 = Len(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
        ' With no board file name a single space stands in for it; otherwise the extension is
        ' stripped and three spaces are appended.
        If Len1 = 0 Then
            Name1 = " "
        Else
            Name1 = Common.FileUtility.GetFileNameNoExt(Common.FileUtility.GetFileName(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)) & "   "
        End If
        ' Final text is file name, comment, three spaces, then the current date and time in
        ' general format.
        flg = Declare_Nclstd.hp_text(Name1 & Comment & "   " & FormatDateTime(Now, DateFormat.GeneralDate), TITL_POS_X, TITL_POS_Y)
        If flg < 0 Then Call MsgBox(ResourcesGetString(2548), MsgBoxStyle.OkOnly, ResourcesGetString(966))

    End Sub

    Private Sub PrintExplode()
    End Sub

    ''' <summary>
    ''' Paints the layout preview into an off-screen buffer: a control-coloured background, the
    ''' white filled pLFillPath, and the black pLPath outline, then copies it to the screen. The
    ''' buffer is allocated for the visible clip area and disposed on each paint.
    ''' </summary>
    Private Sub picLayout_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLayout.Paint
        Dim myGraphicsContext As BufferedGraphicsContext
        Dim currentContext As BufferedGraphics

        'Gets a reference to the current BufferedGraphicsContext.
        myGraphicsContext = BufferedGraphicsManager.Current

        'Creates a BufferedGraphics instance for the visible clip area.
        currentContext = myGraphicsContext.Allocate(e.Graphics, System.Drawing.Rectangle.Ceiling(e.Graphics.VisibleClipBounds))

        currentContext.Graphics.Clear(Color.FromKnownColor(System.Drawing.KnownColor.Control))

        currentContext.Graphics.FillPath(Brushes.White, pLFillPath)
        currentContext.Graphics.DrawPath(Pens.Black, pLPath)

        currentContext.Render()
        currentContext.Render(e.Graphics)

        currentContext.Dispose()

    End Sub
    ''' <summary>
    ''' Index 0 loads and index 1 saves layout parameters. Mode wx(10) = 2 uses PPR files, and the
    ''' other modes use HPR files with a second filter.
    ''' </summary>
    Private Sub CMD_L_S_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_L_S_0.Click, _CMD_L_S_1.Click
        Dim FileMode As String
        Dim Filename As String
        Dim BetuMode As String
        Dim ONAMEMODE As String
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_L_S)
        If DD_Data_MODULE.wx(10) = 2 Then
            FileMode = "PPR"
            BetuMode = ResourcesGetFilter(3792)
            ONAMEMODE = ResourcesGetString(3790)
            ' In mode 2, saving is refused when ZumenCnt is 0, and loading over existing entries
            ' asks for confirmation first.
            If Index = 1 And ZumenCnt = 0 Then
                Call Beep()
                Call MsgBox(ResourcesGetString(3989))
                Exit Sub
            End If
            If Index = 0 And ZumenCnt > 0 Then
                If MsgBox(ResourcesGetString(4885), MsgBoxStyle.OkCancel, ResourcesGetString(2284)) = MsgBoxResult.Cancel Then Exit Sub
            End If
        Else
            FileMode = "HPR"
            BetuMode = ResourcesGetFilter(5390) + "|" + ResourcesGetFilter(7079)
            ONAMEMODE = ResourcesGetString(5388)
        End If
        Select Case Index
            Case 0
                Dim OpenFileDialog1 As New DialogUtility.OpenFileDialogEX

                OpenFileDialog1.InitialDirectory = PARA_DIR
                OpenFileDialog1.DefaultExt = FileMode
                OpenFileDialog1.Filter = BetuMode
                OpenFileDialog1.Title = ONAMEMODE & ResourcesGetString(2270)
                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

                Filename = OpenFileDialog1.FileName

                Dim B_FileName As String

                ' The second filter reads settings straight from the chosen file. The active file
                ' name is swapped to it for the three calls and put back afterwards, and it must
                ' stay restored before leaving.
                If OpenFileDialog1.FilterIndex = 2 Then
                    B_FileName = DataSetLibrary.DataSet.ActiveFile().Name
                    DataSetLibrary.DataSet.ActiveFile().Name = Filename
                    Call MARK_BH_PARA_GET()
                    Call HOLE_TBL_LABEL_SET()
                    Call DispLayout()
                    UpFlg = True
                    DataSetLibrary.DataSet.ActiveFile().Name = B_FileName
                    Exit Sub
                End If


                ' A negative ParaCnv result stops the load before ParaRead runs; flg is 0 in mode
                ' 2 and 1 otherwise, matching the save branch.
                If ParaCnv(Filename) < 0 Then
                    Call MsgBox(ResourcesGetString(8808), , ResourcesGetString(3797))
                    Exit Sub
                Else
                    Dim flg As Short
                    If DD_Data_MODULE.wx(10) = 2 Then
                        flg = 0
                    Else
                        flg = 1
                    End If
                    ParaRead(Filename, flg)
                End If
                If DD_Data_MODULE.wx(10) = 2 Then
                    TNO = 0
                    Call Z_ListDisp()
                ElseIf DD_Data_MODULE.wx(10) = 8 Or DD_Data_MODULE.wx(10) = 9 Then
                    Dim i As Integer
                    TNO = 1
                    GET_TNO_ZNM = 0
                    GET_TNO_OFF = 0
                    SOU_NO_TOP = SOU_NO_MAX0
                    Z_NAME.Text = WNAME(TNO)
                    For i = 1 To 8
                        ' Picks the ratio label whose BAIR_N equals the entry's WBAI; if none of
                        ' the 8 matches, BAIRT keeps its old text.
                        If BAIR_N(i) = WBAI(TNO) Then
                            BAIRT.Text = BAIR(i)
                            Exit For
                        End If
                    Next
                    ' WFLAG packs three digits: the first is the SENHB index, the second MARK_SW
                    ' and the third the cmbHTbl index, so "102" gives 1, 0 and 2.
                    SENHB.SelectedIndex = Strings.Left(WFLAG(TNO), 1)
                    MARK_SW = Val(Mid(WFLAG(TNO), 2, 1))
                    cmbHTbl.SelectedIndex = Val(Mid(WFLAG(TNO), 3, 1))
                    _OFXY_0.Text = WOFXY(0, TNO)
                    _OFXY_1.Text = WOFXY(1, TNO)
                    SLayerList.Items.Clear()
                    i = 0
                    ' Lists layer rows until the first WS_NO that is 0 or less, and then a blank
                    ' row is appended.
                    Do Until WS_NO(i + 1, TNO) <= 0
                        SLayerList.Items.Add(CStr(WS_NO(i + 1, TNO))).SubItems.Add(WS_NM(i + 1, TNO))
                        i = i + 1
                    Loop
                    SLayerList.Items.Add("").SubItems.Add("")
                End If
                DispLayout()
                UpFlg = True

            Case 1
                Dim SaveFileDialog1 As New DialogUtility.SaveFileDialogEX

                SaveFileDialog1.InitialDirectory = PARA_DIR
                SaveFileDialog1.DefaultExt = FileMode
                SaveFileDialog1.Filter = BetuMode
                SaveFileDialog1.Title = ONAMEMODE & ResourcesGetString(2268)
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
                Filename = SaveFileDialog1.FileName
                ' The second save filter writes grid values through SaveAnazu instead of
                ' ParaWrite.
                If SaveFileDialog1.FilterIndex = 2 Then
                    Call AnazuParamerterSetting()
                    Call DataSetLibrary.DataSet.ActiveBoardFile.GridValues.SaveAnazu(Filename)
                    Exit Sub
                End If
                Dim flg As Short
                If DD_Data_MODULE.wx(10) = 2 Then
                    flg = 0
                Else
                    flg = 1
                End If
                ParaWrite(Filename, flg)
        End Select
    End Sub
    ''' <summary>
    ''' Shows the printer dialog on the form's own Printer settings; after OK, a box(0) index of 1
    ''' turns on colour, and the paper list, paper box and title are refreshed for the chosen
    ''' printer.
    ''' </summary>
    Private Sub CMD_PRE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_PRE.Click

        Dim PrinterSelectDlg As New PrintDialog
        PrinterSelectDlg.PrinterSettings = Printer.PrinterSettings
        If PrinterSelectDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If box(0).SelectedIndex = 1 Then
            Printer.Color = 1 'プリンタの色
        End If

        Call GetPaperSizes()
        Call UsePaper_DrawBox(True, Printer.PaperSize.PaperName, False)

        Text = ResourcesGetString(3798) & "    " & Printer.PrinterSettings.PrinterName
    End Sub
    ''' <summary>
    ''' Saves the current parameters as the defaults in SYS_DIR after confirmation: HOLEPARA.HPR
    ''' with flg 1 in mode 8, or a resource-named .ppr with flg 0 otherwise. A MSGBOXF result of 7
    ''' cancels the write.
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Dim Mess As String
        Dim Msg_Prm As String
        Dim MMODE As Short
        Dim Title2 As String

        If DD_Data_MODULE.wx(10) = 8 Then
            Msg_Prm = SYS_DIR & "HOLEPARA.HPR"
            Mess = ResourcesGetString(7459) & ControlChars.Quote & Msg_Prm & ControlChars.Quote & ResourcesGetString(7460)
            MMODE = 36
            Title2 = ResourcesGetString(5360)
            If MSGBOXF(Mess, MMODE, Title2) = 7 Then Exit Sub
            Call ParaWrite(Msg_Prm, 1)
        Else
            Msg_Prm = ResourcesGetString(7445) & ".ppr"
            Mess = ResourcesGetString(7459) & ControlChars.Quote & Msg_Prm & ControlChars.Quote & ResourcesGetString(7460)
            MMODE = 36
            Title2 = ResourcesGetString(6077)
            If MSGBOXF(Mess, MMODE, Title2) = 7 Then Exit Sub
            Call ParaWrite(SYS_DIR & Msg_Prm, 0)
        End If


    End Sub
    ''' <summary>
    ''' Opens the colour or pen panel for editing. Only controls visible at this moment are
    ''' disabled, so the panel shown afterwards stays usable until Set or Cancel re-enables the
    ''' rest. Mode 2 chooses by PutTarget and other modes by chkHPGL.
    ''' </summary>
    Private Sub CMD_COLOR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_COLOR.Click
        For Each ctl As System.Windows.Forms.Control In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = False
            End If
        Next

        Select Case DD_Data_MODULE.wx(10)
            Case 2
                ' SaveHeight lets Set and Cancel restore the form height.
                SaveHeight = Height
                If PutTarget.SelectedIndex = 0 Then
                    ' PrtCol(0) holds the count, so PrtCol(0)+1 elements copy the count and every
                    ' colour.
                    Array.Copy(PrtCol, TmpCol, PrtCol(0) + 1)
                    ColorDisp()
                Else
                    ' 261 elements cover pen(0) through pen(260).
                    Array.Copy(pen, WPen, 261)
                    PenDisp()
                End If
            Case Else
                SaveHeight = Height
                If chkHPGL.Checked = False Then
                    Array.Copy(PrtCol, TmpCol, PrtCol(0) + 1)
                    ColorDisp()
                Else
                    Array.Copy(pen, WPen, 261)
                    PenDisp()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Fills PenList with one row per pair 1 to pen(0), so row index plus 1 is the WPen index that
    ''' PenList_SelectedIndexChanged writes to. Layers 256 to 260 show "-" and a fixed resource name
    ''' instead of a layer number.
    ''' </summary>
    Private Sub PenDisp()
        Dim Listitem1 As ListViewItem

        Pen_Frm.Location = New System.Drawing.Point(8, 8)
        PenList.Items.Clear()

        For i As Integer = 1 To pen(0)
            Listitem1 = PenList.Items.Add(CStr(PenLayer(i)))
            Select Case PenLayer(i)
                Case 256
                    Listitem1.Text = "-"
                    Listitem1.SubItems.Add(ResourcesGetString(5772))
                Case 257
                    Listitem1.Text = "-"
                    Listitem1.SubItems.Add(ResourcesGetString(5807))
                Case 258
                    Listitem1.Text = "-"
                    Listitem1.SubItems.Add(ResourcesGetString(4588))
                Case 259
                    Listitem1.Text = "-"
                    Listitem1.SubItems.Add(ResourcesGetString(1905))
                Case 260
                    Listitem1.Text = "-"
                    Listitem1.SubItems.Add(ResourcesGetString(2486))
                Case Else
                    Listitem1.SubItems.Add(DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(PenLayer(i), FILE_LYOUT.LAY_Zno))

            End Select
            ' The pen column shows the working copy WPen, not pen.
            Listitem1.SubItems.Add(CStr(WPen(i)))
        Next i
        Pen_Frm.Visible = True
        Pen_Frm.BringToFront()
    End Sub

    ''' <summary>
    ''' Fills ColorList with one row per PrtColLayer entry, so row index plus 1 is the TmpCol slot
    ''' that ColorSetting updates. The third column is a colour swatch converted through PaletteRGB.
    ''' </summary>
    Private Sub ColorDisp()
        Dim Listitem1 As ListViewItem
        Color_Frm.Location = New System.Drawing.Point(8, 8)
        ColorList.Items.Clear()
        For i As Integer = 1 To PrtColLayer(0)
            Listitem1 = ColorList.Items.Add(" " & GetLayerNoFromZNoB(PrtColLayer(i)))
            Listitem1.SubItems.Add(" " & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(PrtColLayer(i)))
            Dim SUBITM As ListViewItem.ListViewSubItem = Listitem1.SubItems.Add("")

            SUBITM.BackColor = ColorTranslator.FromOle(PaletteRGB(TmpCol(i)))
            ' Without this the ListView ignores the subitem BackColor and the swatch would not
            ' show.
            Listitem1.UseItemStyleForSubItems = False
        Next i
        Color_Frm.Visible = True
        Color_Frm.BringToFront()

    End Sub
    ''' <summary>
    ''' Sets wx(13) to 102 and opens the palette window if it is hidden.
    ''' </summary>
    Private Sub ColorList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ColorList.SelectedIndexChanged
        wx(13) = 102
        If mini_win_ON(37) = ShowStatus.Hide Then GLOBAL_Renamed.WindowShow(frmPalette, Me)
    End Sub
    ''' <summary>
    ''' Applies a colour to the selected row's swatch and stores it in TmpCol as an OLE colour; it
    ''' needs a row to be selected.
    ''' </summary>
    Public Sub ColorSetting(ByVal Col As System.Drawing.Color)
        ColorList.SelectedItems(0).SubItems(2).BackColor = Col
        TmpCol(ColorList.SelectedItems(0).Index + 1) = ColorTranslator.ToOle(Col)
    End Sub
    ''' <summary>
    ''' Discards colour edits: TmpCol is not copied back, and PrtCol keeps its values.
    ''' </summary>
    Private Sub CMD_ColCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_ColCan.Click
        For Each ctl As System.Windows.Forms.Control In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = True
            End If
        Next

        ' Outside modes 8 and 9 the PutTarget handler is rerun to refresh the form.
        If DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9 Then Call PutTarget_SelectedIndexChanged((PutTarget), New System.EventArgs())
        Color_Frm.Visible = False
        Height = SaveHeight
        If mini_win_ON(37) = ShowStatus.Show Then frmPalette.Close()
    End Sub
    Private Sub CMD_ColSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_ColSet.Click
        ' Commits the edited colours, count included, before the panel closes.
        Array.Copy(TmpCol, PrtCol, TmpCol(0) + 1)

        For Each ctl As System.Windows.Forms.Control In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = True
            End If
        Next

        If DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9 Then Call PutTarget_SelectedIndexChanged((PutTarget), New System.EventArgs())
        Color_Frm.Visible = False
        Height = SaveHeight
        If mini_win_ON(37) = ShowStatus.Show Then frmPalette.Close()
        UpFlg = True
        ' UpFlg and ColorUp mark that the output colours have changed.
        ColorUp = True
    End Sub

    ''' <summary>
    ''' After confirmation, loads the on-screen layer colours into the working colours. For each
    ''' flagged index (flg = 1) in 1 to 255, the first PrtColLayer entry equal to its L_ZOK takes
    ''' its L_COL. A later index with the same L_ZOK overwrites an earlier one, and only TmpCol
    ''' changes, so Cancel still discards it.
    ''' </summary>
    Private Sub CMD_DispCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_DispCol.Click
        If MsgBox(ResourcesGetString(4887), MsgBoxStyle.OkCancel, ResourcesGetString(1766)) = MsgBoxResult.Cancel Then Exit Sub

        Dim Wa_Tfix As Common.TFIndex
        For i As Integer = 1 To 255
            Wa_Tfix = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i)
            If Wa_Tfix.flg = 1 Then
                For j As Integer = 1 To PrtCol(0)
                    Dim wa As Common.TFIndex
                    wa = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i)
                    If wa.L_ZOK = PrtColLayer(j) Then
                        TmpCol(j) = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_COL
                        Exit For
                    End If
                Next j
            End If
        Next i
        ColorDisp()
    End Sub
    ''' <summary>
    ''' Discards pen edits; pen keeps its values.
    ''' </summary>
    Private Sub CMD_PenCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_PenCan.Click
        For Each ctl As System.Windows.Forms.Control In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = True
            End If
        Next

        If DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9 Then Call PutTarget_SelectedIndexChanged((PutTarget), New System.EventArgs())
        Pen_Frm.Visible = False
        Height = SaveHeight
    End Sub
    Private Sub CMD_PenSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_PenSet.Click
        ' Commits all 261 pen slots and writes them to hpgl.PRM in SYS_DIR before the form is
        ' re-enabled.
        Array.Copy(WPen, pen, 261)
        Call PenWrite(SYS_DIR & "hpgl.PRM")

        For Each ctl As System.Windows.Forms.Control In Me.Controls
            If ctl.Visible Then
                ctl.Enabled = True
            End If
        Next

        If DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9 Then Call PutTarget_SelectedIndexChanged((PutTarget), New System.EventArgs())
        Pen_Frm.Visible = False
        Height = SaveHeight
    End Sub
    ''' <summary>
    ''' Index 1 saves the pens to a chosen file and index 0 loads them. Saving first copies WPen(1
    ''' to pen(0)) into pen, so it commits the edits even without Set.
    ''' </summary>
    Private Sub ParaIO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ParaIO_1.Click, _ParaIO_0.Click

        Dim Index As Integer = CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, ParaIO)
        ' Any run-time error shows a message and leaves without copying pens.
        On Error GoTo DisErrHdl


        Dim Filename As String
        Dim FileMode As String
        Dim BetuMode As String
        Dim i As Integer

        FileMode = "PEN"
        ' The second filter lists all files.
        BetuMode = ResourcesGetString(8420) & "|全ファイル *.*|*.*"

        Filename = ""

        If Index Then
            Dim SaveFileDialog1 As New DialogUtility.SaveFileDialogEX

            SaveFileDialog1.InitialDirectory = PARA_DIR
            SaveFileDialog1.DefaultExt = FileMode
            SaveFileDialog1.Filter = BetuMode
            SaveFileDialog1.Title = ResourcesGetString(2268)
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub


            Filename = SaveFileDialog1.FileName
            For i = 1 To pen(0)
                pen(i) = WPen(i)
            Next i
            Call PenWrite((Filename))

        Else
            Dim OpenFileDialog1 As New DialogUtility.OpenFileDialogEX

            OpenFileDialog1.InitialDirectory = PARA_DIR
            OpenFileDialog1.DefaultExt = FileMode
            OpenFileDialog1.Filter = BetuMode
            OpenFileDialog1.Title = ResourcesGetString(2270)
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Filename = OpenFileDialog1.FileName
            ' A missing or empty file is skipped, and the list is redisplayed unchanged.
            If Len(Dir(Filename)) > 0 And FileLen(Filename) > 0 Then
                Call PenRead((Filename))
                For i = 1 To pen(0)
                    ' The loaded pens are mirrored into WPen so the panel shows and edits them.
                    WPen(i) = pen(i)
                Next i
            End If
            Call PenDisp()
        End If
        Exit Sub

DisErrHdl:
        Call MsgBox(Err.Description, MsgBoxStyle.OkOnly, ResourcesGetString(966))
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sets every working pen slot 1 to 260 to one number entered by the user; WPen(0) is left
    ''' alone.
    ''' </summary>
    Private Sub cmdOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOne.Click
        Dim NewIndex As Integer

        Dim Ans As String = InputBox(ResourcesGetString(7624), ResourcesGetString(7625), "1")
        If Ans Is Nothing Then Exit Sub
        ' InputBox returns an empty string on Cancel, so Cancel and empty input both leave without
        ' changes.
        If Ans = "" Then Exit Sub

        ' Val takes the leading number, and non-numeric text gives 0, which is rejected below; a
        ' fractional value such as 3.7 is rounded to 4 when stored in the Integer.
        NewIndex = Val(Ans)

        If (Not CaseUtility.IsNumeric(NewIndex)) Or NewIndex <= 0 Then
            Call MsgBox(ResourcesGetString(2461), , ResourcesGetString(2462))
            Exit Sub
        End If
        For i As Integer = 1 To 260
            WPen(i) = NewIndex
        Next i
        Call PenDisp()
    End Sub

    ''' <summary>
    ''' Clicking a pen row asks for a new pen number, prefilled with the current one. A positive
    ''' value updates the row text and WPen(row index + 1), and UpFlg is set, though pen changes
    ''' only on Set.
    ''' </summary>
    Private Sub PenList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PenList.SelectedIndexChanged
        Dim NewIndex As Integer
        Dim Index As Integer

        If PenList.SelectedItems.Count = 0 Then Exit Sub
        Index = PenList.SelectedItems(0).Index


        Dim Ans As String = InputBox(ResourcesGetString(7624), ResourcesGetString(7625), PenList.Items.Item(Index).SubItems.Item(2).Text)
        If Ans Is Nothing Then Exit Sub
        If Ans = "" Then Exit Sub

        NewIndex = Val(Ans)

        If (Not CaseUtility.IsNumeric(NewIndex)) Or NewIndex <= 0 Then
            Call MsgBox(ResourcesGetString(2461), , ResourcesGetString(2462))
            Exit Sub
        End If
        PenList.Items.Item(Index).SubItems.Item(2).Text = NewIndex
        WPen(Index + 1) = NewIndex

        UpFlg = True

    End Sub

    ''' <summary>
    ''' Ignored during initialisation; otherwise Ly_out follows the checkbox and the layout is
    ''' redrawn.
    ''' </summary>
    Private Sub chkLayout_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLayout.CheckedChanged
        If IsInitialize Then Exit Sub
        If chkLayout.Checked Then
            Ly_out = True
        Else
            Ly_out = False
        End If
        DispLayout()
    End Sub

    ''' <summary>
    ''' Redraws the layout preview so the new checkbox state takes effect.
    ''' </summary>
    Private Sub chkCDis_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCDis.CheckedChanged
        DispLayout()
    End Sub

End Class
