' Sets up the print dialog's controls and draws its page-layout preview. InitializeControl gathers
' the separately declared controls into indexed arrays, and the Initialize methods fill the layer,
' line-width and scale lists. GetPaperSizes chooses between the printer's paper list and a fixed
' HPGL list given in millimetres. When a box combo changes, its handler updates the Printer
' colour, paper or orientation and then calls DispLayout, which rebuilds the pLPath and pLFillPath
' outlines of the sheet, each drawing and the hole table inside picLayout. Each method uses the
' same test on wx(10), chkHPGL and PutTarget to decide whether the Windows printer or the HPGL
' list supplies the paper.
Option Strict Off
Option Explicit On
Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stored in ParaIO by InitializeControl, so code can reach the two buttons by index as well as
    ''' by name.
    ''' </summary>
    Public WithEvents _ParaIO_1 As System.Windows.Forms.Button
    Public WithEvents _ParaIO_0 As System.Windows.Forms.Button

    ''' <summary>
    ''' Must run before anything indexes these arrays: box and lblZumen(0), for example, are read in
    ''' box_SelectedIndexChanged and DispLayout. Each array slot k receives the control whose name
    ''' ends in _k, so an index in code matches the suffix in the designer.
    ''' </summary>
    Private Sub InitializeControl()

        CMD_L_S(0) = _CMD_L_S_0
        CMD_L_S(1) = _CMD_L_S_1
        box(0) = _box_0
        box(1) = _box_1
        box(2) = _box_2
        lblZumen(0) = _lblZumen_0

        M_SYU(0) = _M_SYU_0
        M_SYU(1) = _M_SYU_1
        KEI(0) = _KEI_0
        KEI(1) = _KEI_1
        KEI(2) = _KEI_2
        KEI(3) = _KEI_3
        KEI(4) = _KEI_4
        KEI(5) = _KEI_5
        KEI(6) = _KEI_6
        KEI0(0) = _KEI0_0
        KEI0(1) = _KEI0_1
        KEI0(2) = _KEI0_2
        KEI0(3) = _KEI0_3
        KEI0(4) = _KEI0_4
        SUU(0) = _SUU_0
        SUU(1) = _SUU_1
        SUU(2) = _SUU_2
        SUU(3) = _SUU_3
        SUU(4) = _SUU_4
        SUU(5) = _SUU_5
        SUU(6) = _SUU_6
        SUU0(0) = _SUU0_0
        SUU0(1) = _SUU0_1
        SUU0(2) = _SUU0_2
        SUU0(3) = _SUU0_3
        SUU0(4) = _SUU0_4
        NTHM(0) = _NTHM_0
        NTHM(1) = _NTHM_1
        NTHM(2) = _NTHM_2
        NTHM(3) = _NTHM_3
        NTHM(4) = _NTHM_4
        NTHM(5) = _NTHM_5
        NTHM(6) = _NTHM_6
        NTH(0) = _NTH_0
        NTH(1) = _NTH_1
        NTH(2) = _NTH_2
        NTH(3) = _NTH_3
        NTH(4) = _NTH_4
        IM(0) = _IM_0
        IM(1) = _IM_1
        IM(2) = _IM_2
        IM(3) = _IM_3
        IM(4) = _IM_4
        IM0(0) = _IM0_0
        IM0(1) = _IM0_1
        IM0(2) = _IM0_2
        IM0(3) = _IM0_3
        IM0(4) = _IM0_4
        N0(0) = _N0_0
        N0(1) = _N0_1
        N0(2) = _N0_2
        N0(3) = _N0_3
        N0(4) = _N0_4
        N01(0) = _N01_0
        N01(1) = _N01_1
        N01(2) = _N01_2
        N01(3) = _N01_3
        N01(4) = _N01_4
        MARKAB(0) = _MARKAB_0
        MARKAB(1) = _MARKAB_1
        MARKAB(2) = _MARKAB_2
        MARKAB(3) = _MARKAB_3
        MARKAB(4) = _MARKAB_4
        MARKAB(5) = _MARKAB_5
        MARKAB(6) = _MARKAB_6
        ZH(0) = _ZH_0
        ZH(1) = _ZH_1
        ZH(2) = _ZH_2

        LayerList.Columns(1).Width = 120
        ' Comment6 is filled from the _Comment_ controls and Comment66 from the _Comment2_
        ' controls, so the array names differ from the control names.
        Comment6(0) = _Comment_0
        Comment6(1) = _Comment_1
        Comment6(2) = _Comment_2
        Comment6(3) = _Comment_3
        Comment6(4) = _Comment_4
        Comment6(5) = _Comment_5
        Comment6(6) = _Comment_6
        Comment66(0) = _Comment2_0
        Comment66(1) = _Comment2_1
        Comment66(2) = _Comment2_2
        Comment66(3) = _Comment2_3
        Comment66(4) = _Comment2_4

        ParaIO(0) = _ParaIO_0
        ParaIO(1) = _ParaIO_1

    End Sub

    ''' <summary>
    ''' Builds LayerTotalList from the file's layer table, then copies it as text into both layer
    ''' combos. SOU_NO_MAX0 ends up as the number of entries listed, including the final -1 entry.
    ''' </summary>
    Private Sub LayerInitialize()

        '////レイヤの設定
        SOU_NO_MAX0 = 0
        Dim i As Integer
        For i = 1 To DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX
            Dim n As Integer = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(i)
            Dim ff As Common.TFIndex = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(n)
            ' Only layers whose TF_IX entry has flg = 1 are listed.
            If ff.flg = 1 Then
                Dim j As Integer
                ' Pcnv(0).PNo holds the number of used Pcnv entries (1 to PNo). The first entry
                ' whose LNO equals the layer number supplies the attribute used to look up the
                ' name, and later matches are ignored.
                For j = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
                    If n = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(j).LNO Then
                        LayerTotalList.Add(n, DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(j).L_ZOK))
                        Exit For
                    End If
                Next
            End If
        Next
        ' The -1 entry is added after every real layer, so it is enumerated last unless
        ' LayerTotalList reorders its keys.
        LayerTotalList.Add(-1, Common.UpgradeUtility.ResourcesGetString(4523))


        LayerCombo.Items.Clear()
        SOUNM.Items.Clear()

        ' Both combos get the same strings in the same order, so one index refers to the same
        ' layer in each. Real layers appear as "key:name", for example layer 3 as "3:" followed by
        ' its name. The -1 entry shows only its resource text.
        For Each pair As KeyValuePair(Of Integer, String) In LayerTotalList
            Dim LayerString As String
            LayerString = pair.Key & ":" & pair.Value
            SOU_NO_MAX0 = SOU_NO_MAX0 + 1
            If pair.Key = -1 Then
                LayerString = pair.Value
            End If
            LayerCombo.Items.Add(LayerString)
            SOUNM.Items.Add(LayerString)
        Next pair

        Common.ControlUtility.BetterComboBox(LayerCombo)
        Common.ControlUtility.BetterComboBox(SOUNM)

    End Sub

    Private Sub SenhbInitialize()

        'DXFの時のための線太さ
        SENHB.Items.Clear()
        ' The order of these three Add calls fixes what each SENHB index means.
        SENHB.Items.Add(Common.UpgradeUtility.ResourcesGetString(1442))
        SENHB.Items.Add(Common.UpgradeUtility.ResourcesGetString(8113))
        SENHB.Items.Add(Common.UpgradeUtility.ResourcesGetString(8114))

    End Sub

    ''' <summary>
    ''' Ignored while IsInitialize is set, so filling the combos does not write to Printer.
    ''' GetSelectedIndex tells which of the three boxes raised the event, and each case updates only
    ''' the setting that box controls.
    ''' </summary>
    Private Sub box_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _box_0.SelectedIndexChanged, _box_1.SelectedIndexChanged, _box_2.SelectedIndexChanged
        If Me.IsInitialize Then Return

        Dim iIndex As Integer
        iIndex = Common.CollectionUtility.GetSelectedIndex(CType(sender, System.Windows.Forms.ComboBox), box)
        Select Case iIndex
            Case 0
                ' Index 0 of box(0) maps to Color 2 and any other index maps to 1.
                If box(0).SelectedIndex = 0 Then
                    Printer.Color = 2
                Else
                    Printer.Color = 1
                End If
            Case 1
                Dim W_KEY As System.Drawing.Printing.PaperSize
                ' Finds the paper by matching the combo text against PaperName; the first match
                ' wins. If no name matches, SelectPaper keeps its previous value.
                For Each W_KEY In PaperCollection
                    If box(1).Text = W_KEY.PaperName Then

                        ' Only in the printer cases does the paper also go to Printer. In the HPGL
                        ' cases only SelectPaper changes, and DispLayout reads SelectPaper
                        ' directly.
                        If (DD_Data_MODULE.wx(10) <> 2 And DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9) Or _
                            ((DD_Data_MODULE.wx(10) = 8 Or DD_Data_MODULE.wx(10) = 9) And chkHPGL.Checked = False) Or _
                            (DD_Data_MODULE.wx(10) = 2 And PutTarget.SelectedIndex = 0) Then
                            Printer.PaperSize = W_KEY
                        End If

                        SelectPaper = W_KEY
                        If DD_Data_MODULE.wx(10) = 3 Then
                            ' PaperSize widths are in hundredths of an inch, so this converts them
                            ' to millimetres, for example 827 * 25.4 / 100 = 210.06.
                            PreviewW = SelectPaper.Width * 25.4 / 100.0#
                            PreviewH = SelectPaper.Height * 25.4 / 100.0#
                        End If
                        Exit For
                    End If
                Next
            Case 2
                If box(2).SelectedIndex = 0 Then
                    Printer.Orientation = 1
                Else
                    Printer.Orientation = 2
                End If
                If DD_Data_MODULE.wx(10) = 3 Then Layouts()
        End Select
        ' The preview is redrawn after any of the three boxes changes, then UpFlg is set.
        DispLayout()
        UpFlg = True

    End Sub

    Private Sub Layouts()


    End Sub
    ''' <summary>
    ''' Returns 0 normally and -1 when the printer reports a zero sheet size. Both paths are emptied
    ''' first, so an early exit leaves the preview with no outlines.
    ''' </summary>
    Private Function DispLayout() As Short

        pLPath.Reset()
        pLFillPath.Reset()
        pLPath.CloseAllFigures()
        pLFillPath.CloseAllFigures()
        ' From here on, runtime errors are skipped and execution continues with the next
        ' statement.
        On Error Resume Next

        Dim RectX0 As Single
        Dim RectY0 As Single
        Dim RectX1 As Single
        Dim RectY1 As Single
        Dim iIX As Short
        DispLayout = 0

        ' The preview is drawn only when wx(10) is 2, 8 or 9.
        If DD_Data_MODULE.wx(10) <> 2 And DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9 Then Exit Function

        If Ly_Inh = True Then Exit Function

        If chkCDis.Checked = True Then
            RectX0 = DataSetLibrary.FilePackage.FileLyoutModule.MX1 : RectY0 = DataSetLibrary.FilePackage.FileLyoutModule.MY1
            RectX1 = DataSetLibrary.FilePackage.FileLyoutModule.MX2 : RectY1 = DataSetLibrary.FilePackage.FileLyoutModule.MY2
        Else
            Sel_XY.GetRect(RectX0, RectY0, RectX1, RectY1)
        End If

        Dim ShtW As Single
        Dim ShtH As Single
        Dim PaperW As Single
        Dim PaperL As Single
        Dim iPW As Short
        Dim iPL As Short

        Dim PrnShtW As Single
        Dim PrnShtH As Single

        Dim PaperX1 As Single
        Dim PaperY1 As Single
        Dim PaperX2 As Single
        Dim PaperY2 As Single
        Dim PreviewW As Single
        Dim PreviewH As Single
        Dim PreviewX1 As Single
        Dim PreviewY1 As Single
        Dim PreviewX2 As Single
        Dim PreviewY2 As Single

        Dim PrintBai As Single
        Dim ShtX1 As Single
        Dim ShtY1 As Single
        Dim ShtX2 As Single
        Dim ShtY2 As Single
        Dim ZN As String

        ' With wx(10) = 2 every drawing 1 to ZumenCnt is considered; otherwise only drawing 1 is.
        If DD_Data_MODULE.wx(10) = 2 Then iIX = ZumenCnt Else iIX = 1
        Dim iW As Integer

        lblZumen(0).Visible = False
        ' In the printer cases the sheet size comes from the printer. In the HPGL cases it comes
        ' from SelectPaper in millimetres, with width and height swapped when box(2) is not at
        ' index 0. Both branches must give millimetres, because lblSize labels the values mm.
        If (DD_Data_MODULE.wx(10) <> 2 And DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9) Or _
            ((DD_Data_MODULE.wx(10) = 8 Or DD_Data_MODULE.wx(10) = 9) And chkHPGL.Checked = False) Or _
            (DD_Data_MODULE.wx(10) = 2 And PutTarget.SelectedIndex = 0) Then
            PrnShtW = Printer.GetDeviceCapsP(4)
            PrnShtH = Printer.GetDeviceCapsP(6)

            If PrnShtW = 0 Or PrnShtH = 0 Then DispLayout = -1 : Exit Function
        Else
            If box(2).SelectedIndex = 0 Then
                PrnShtW = SelectPaper.Width : PrnShtH = SelectPaper.Height
            Else
                PrnShtW = SelectPaper.Height : PrnShtH = SelectPaper.Width
            End If
        End If
        ShtW = PrnShtW
        ShtH = PrnShtH

        ' The sheet size is rounded to whole millimetres for lblSize.
        iPW = CShort(ShtW + 0.5) : iPL = CShort(ShtH + 0.5)
        lblSize.Text = iPW & " X " & iPL & " mm"
        If ShtW = 0 Or ShtH = 0 Then Exit Function

        ' Fits the sheet into picLayout with a 7-pixel border, keeping its aspect ratio. Example:
        ' a client area of 300 x 250 and a 297 x 210 sheet give PreviewW = 293 and PreviewH = 293
        ' * 210 / 297 ≈ 207.2.
        If PrnShtW > PrnShtH Then
            PreviewW = picLayout.ClientRectangle.Width - 7
            PreviewH = PreviewW * PrnShtH / PrnShtW
        Else
            PreviewH = picLayout.ClientRectangle.Height - 7
            PreviewW = PreviewH * PrnShtW / PrnShtH
        End If

        ' Centres the sheet. With the example above, PreviewX1 = 3.5 and PreviewY1 = (250 - 207.2)
        ' / 2 ≈ 21.4.
        PreviewX1 = (picLayout.ClientRectangle.Width - PreviewW) / 2
        PreviewY1 = (picLayout.ClientRectangle.Height - PreviewH) / 2
        PreviewX2 = picLayout.ClientRectangle.Width - PreviewX1
        PreviewY2 = picLayout.ClientRectangle.Height - PreviewY1
        ' The fill path gets only the sheet rectangle, while the outline path gets the sheet plus
        ' every drawing and hole-table box added below.
        pLFillPath.AddRectangle(New RectangleF( _
        PreviewX1, PreviewY1, PreviewX2 - PreviewX1, PreviewY2 - PreviewY1))
        pLPath.AddRectangle(New RectangleF( _
        PreviewX1, PreviewY1, PreviewX2 - PreviewX1, PreviewY2 - PreviewY1))
        Dim iZ As Short
        For iZ = 1 To iIX
            If DD_Data_MODULE.wx(10) = 2 Then
                ' Skips drawings whose WOS is 0. Unless Ly_out is set, only drawing TNO is shown.
                If WOS(iZ) = 0 Then Continue For
                If Ly_out = False And TNO <> iZ Then Continue For
            End If
            PrintBai = WBAI(iZ) : ShtX1 = WOFXY(0, iZ) : ShtY1 = WOFXY(1, iZ)
            ' CalcScale is called with this drawing's scale and offset before SX1, SY1, LMgn and
            ' TMgn are read below.
            CalcScale(PrintBai, ShtX1, ShtY1, False)
            ' Converts drawing coordinates to sheet millimetres, offset from SX1, times the scale,
            ' plus the left margin. PreviewW / ShtW then turns millimetres into preview pixels.
            ' The y values are measured up from the sheet's bottom edge, so PaperY2 is found first
            ' and PaperY1 is placed above it.
            PaperX1 = PreviewX1 + PreviewW * ((Sel_XY.x1 - SX1) * PrintBai + LMgn) / ShtW
            PaperX2 = PaperX1 + PreviewW * Sel_XY.Width * PrintBai / ShtW
            PaperY2 = PreviewY2 - PreviewH * (TMgn + (Sel_XY.y1 - SY1) * PrintBai) / ShtH
            PaperY1 = PaperY2 - PreviewH * Sel_XY.Height * PrintBai / ShtH
            If chkCDis.Checked = True Then
                ZN = WNAME(iZ) & "(" & Common.UpgradeUtility.ResourcesGetString(7658) & ")"
            Else
                ZN = WNAME(iZ)
            End If
            ' AddString needs a string, so a missing drawing name is drawn as empty text.
            If ZN Is Nothing Then ZN = ""
            pLPath.AddRectangle(New RectangleF( _
            PaperX1, PaperY1, PaperX2 - PaperX1, PaperY2 - PaperY1))
            pLPath.AddString(ZN, lblZumen(0).Font.FontFamily, FontStyle.Regular, lblZumen(0).Font.Size, New PointF(PaperX1 + 3, PaperY1 + 3), New StringFormat)


            ' Because of the early exit at the top, this branch runs only when wx(10) is 8 or 9.
            If DD_Data_MODULE.wx(10) <> 2 Then
                If HoleSetTbl(0).DCD > 0 Then

                    Dim ST As Single
                    ST = 2.822223 ' 8 / 72 * 25.4
                    Dim HW As Single
                    Dim HH As Single
                    ' The table size is in paper millimetres: 32 character widths wide, and two
                    ' rows per DCD entry plus 5 rows high. With DCD = 3, HW ≈ 90.3 mm and HH =
                    ' 2.822223 * 11 ≈ 31.0 mm.
                    HW = ST * 32
                    HH = ST * (HoleSetTbl(0).DCD * 2 + 5)
                    Dim a1 As Single
                    Dim x As Single
                    Dim y As Single
                    ' When XYset is 1, the stored HTblX and HTblY are used as they are. Otherwise
                    ' the 5 mm gap and the table size are converted to drawing units, and the
                    ' table is placed around the selection. Cases 0 and 1 place it to the right,
                    ' with its top or bottom aligned to the selection. Cases 2 and 3 place it to
                    ' the left the same way. Cases 4 and 5 place it above, aligned right or left.
                    If XYset <> 1 Then
                        a1 = 5 / PrintBai
                        x = HW / PrintBai
                        y = HH / PrintBai
                        Select Case Me.cmbHTbl.SelectedIndex
                            Case 0
                                HTblX = (Sel_XY.x2 + a1).ToString
                                HTblY = Sel_XY.y2.ToString
                            Case 1
                                HTblX = (Sel_XY.x2 + a1).ToString
                                HTblY = (Sel_XY.y1 + y).ToString
                            Case 2
                                HTblX = (Sel_XY.x1 - x - a1).ToString
                                HTblY = Sel_XY.y2.ToString
                            Case 3
                                HTblX = (Sel_XY.x1 - x - a1).ToString
                                HTblY = (Sel_XY.y1 + y).ToString
                            Case 4
                                HTblX = (Sel_XY.x2 - x).ToString
                                HTblY = (Sel_XY.y2 + y + a1).ToString
                            Case 5
                                HTblX = Sel_XY.x1.ToString
                                HTblY = (Sel_XY.y2 + y + a1).ToString
                        End Select
                    End If
                    ' HTblX and HTblY are kept as text and read back with CSng. HTblY is the
                    ' table's top edge, measured down from SY2.
                    PaperX1 = PreviewX1 + PreviewW * ((CSng(Me.HTblX) - SX1) * PrintBai + LMgn) / ShtW
                    PaperY1 = PreviewY1 + PreviewH * ((SY2 - CSng(Me.HTblY)) * PrintBai + TMgn) / ShtH
                    PaperX2 = PaperX1 + PreviewW * HW / ShtW
                    PaperY2 = PaperY1 + PreviewH * HH / ShtH
                    pLPath.AddRectangle(New RectangleF( _
                    PaperX1, PaperY1, PaperX2 - PaperX1, PaperY2 - PaperY1))
                    pLPath.AddString(Common.UpgradeUtility.ResourcesGetString(5699), lblZumen(0).Font.FontFamily, FontStyle.Regular, lblZumen(0).Font.SizeInPoints, New PointF(PaperX1 + 3, PaperY1 + 3), New StringFormat)
                End If
            End If
        Next

        ' Runs after all outlines above have been added and before the repaint.
        Call DispLayout_Parts()

        ' Asks picLayout to repaint once the paths have been rebuilt.
        picLayout.Refresh()

    End Function

    ''' <summary>
    ''' Fills the scale lists. Each DoubleList label maps to its value in tenths, for example "１．５"
    ''' maps to 15, and the last entry maps to 0.
    ''' </summary>
    Private Sub DLInitialize()

        DoubleList.Clear()
        DoubleList.Add("０．５", 5)
        DoubleList.Add("１．０", 10)
        DoubleList.Add("１．５", 15)
        DoubleList.Add("２．０", 20)
        DoubleList.Add("２．５", 25)
        DoubleList.Add("３．０", 30)
        DoubleList.Add("３．５", 35)
        DoubleList.Add("４．０", 40)
        DoubleList.Add("５．０", 50)
        DoubleList.Add("自動", 0)

        LBAICombo.Items.Clear()
        BaiCombo.Items.Clear()
        ' Both combos receive the keys in the same enumeration order, so one index refers to the
        ' same entry in each.
        For Each key As KeyValuePair(Of String, Integer) In DoubleList
            LBAICombo.Items.Add(key.Key)
            BaiCombo.Items.Add(key.Key)
        Next

        Dim I As Integer
        ' BAIR and BAIR_N are parallel and use indices 1 to 8, leaving index 0 unused. BAIRT index
        ' k therefore corresponds to BAIR_N(k + 1); for example, index 3 gives 1.5.
        BAIR(1) = Common.UpgradeUtility.ResourcesGetString(581)
        BAIR(2) = Common.UpgradeUtility.ResourcesGetString(7304)
        BAIR(3) = Common.UpgradeUtility.ResourcesGetString(7305)
        BAIR(4) = Common.UpgradeUtility.ResourcesGetString(7306)
        BAIR(5) = Common.UpgradeUtility.ResourcesGetString(7307)
        BAIR(6) = Common.UpgradeUtility.ResourcesGetString(7308)
        BAIR(7) = Common.UpgradeUtility.ResourcesGetString(7309)
        BAIR(8) = Common.UpgradeUtility.ResourcesGetString(7310)
        BAIR_N(1) = 0.0#
        BAIR_N(2) = 0.5
        BAIR_N(3) = 1.0#
        BAIR_N(4) = 1.5
        BAIR_N(5) = 2.0#
        BAIR_N(6) = 3.0#
        BAIR_N(7) = 4.0#
        BAIR_N(8) = 5.0#
        BAIRT.Items.Clear()
        For I = 1 To 8
            BAIRT.Items.Add(BAIR(I))
        Next

    End Sub

    Private Sub ZumenList_FRM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZumenList_FRM.Enter

    End Sub

    ''' <summary>
    ''' Builds 14 portrait paper sizes in millimetres (indices 0 to 13) for the HPGL cases.
    ''' DispLayout uses these Width and Height values directly as millimetres.
    ''' </summary>
    Private Sub SetHPGLPaperSizes()

        ' The array starts with every slot empty, so each PaperSize must be created before its
        ' properties are set.
        HPGLPaperWork = New System.Drawing.Printing.PaperSize(13) {}
        For I As Integer = 0 To HPGLPaperWork.Length - 1
            HPGLPaperWork(I) = New System.Drawing.Printing.PaperSize()
        Next

        'A0
        HPGLPaperWork(0).RawKind = CType(182, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(0).Width = 841
        HPGLPaperWork(0).Height = 1189
        HPGLPaperWork(0).PaperName = "A0"

        'A1
        HPGLPaperWork(1).RawKind = CType(183, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(1).Width = 594
        HPGLPaperWork(1).Height = 841
        HPGLPaperWork(1).PaperName = "A1"

        'A2
        HPGLPaperWork(2).RawKind = CType(66, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(2).Width = 420
        HPGLPaperWork(2).Height = 594
        HPGLPaperWork(2).PaperName = "A2"

        '標準A3(HPGL2-Option)
        HPGLPaperWork(3).RawKind = CType(184, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(3).Width = 322
        HPGLPaperWork(3).Height = 445
        HPGLPaperWork(3).PaperName = Common.UpgradeUtility.ResourcesGetString(799)

        'A3
        HPGLPaperWork(4).RawKind = CType(8, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(4).Width = 297
        HPGLPaperWork(4).Height = 420
        HPGLPaperWork(4).PaperName = "A3"

        '標準A4(HPGL2-Option)
        HPGLPaperWork(5).RawKind = CType(185, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(5).Width = 235
        HPGLPaperWork(5).Height = 322
        HPGLPaperWork(5).PaperName = Common.UpgradeUtility.ResourcesGetString(800)

        'A4
        HPGLPaperWork(6).RawKind = CType(9, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(6).Width = 210
        HPGLPaperWork(6).Height = 297
        HPGLPaperWork(6).PaperName = "A4"

        'A5
        HPGLPaperWork(7).RawKind = CType(11, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(7).Width = 148
        HPGLPaperWork(7).Height = 210
        HPGLPaperWork(7).PaperName = "A5"

        'B0
        HPGLPaperWork(8).RawKind = CType(186, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(8).Width = 1030
        HPGLPaperWork(8).Height = 1456
        HPGLPaperWork(8).PaperName = "B0"

        'B1
        HPGLPaperWork(9).RawKind = CType(187, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(9).Width = 728
        HPGLPaperWork(9).Height = 1030
        HPGLPaperWork(9).PaperName = "B1"

        'B2
        HPGLPaperWork(10).RawKind = CType(188, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(10).Width = 515
        HPGLPaperWork(10).Height = 728
        HPGLPaperWork(10).PaperName = "B2"

        'B3
        HPGLPaperWork(11).RawKind = CType(189, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(11).Width = 364
        HPGLPaperWork(11).Height = 515
        HPGLPaperWork(11).PaperName = "B3"

        'B4
        HPGLPaperWork(12).RawKind = CType(190, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(12).Width = 257
        HPGLPaperWork(12).Height = 364
        HPGLPaperWork(12).PaperName = "B4"

        'B5
        HPGLPaperWork(13).RawKind = CType(191, System.Drawing.Printing.PaperKind)
        HPGLPaperWork(13).Width = 182
        HPGLPaperWork(13).Height = 257
        HPGLPaperWork(13).PaperName = "B5"

    End Sub

    ''' <summary>
    ''' The HPGL list is rebuilt on every call, then PaperCollection is chosen by the same
    ''' printer-or-HPGL test used in DispLayout and box_SelectedIndexChanged.
    ''' </summary>
    Private Sub GetPaperSizes()

        SetHPGLPaperSizes()

        '通常印刷の場合
        If (DD_Data_MODULE.wx(10) <> 2 And DD_Data_MODULE.wx(10) <> 8 And DD_Data_MODULE.wx(10) <> 9) Or _
           (DD_Data_MODULE.wx(10) = 2 And PutTarget.SelectedIndex = 0) Or _
           ((DD_Data_MODULE.wx(10) = 8 Or DD_Data_MODULE.wx(10) = 9) And chkHPGL.Checked = False) Then '-V22.0L55


            Printer.SetPaperCollection(PaperCollection)
        Else
            ' PaperCollection becomes the HPGL array itself, so box(1) matches its text against
            ' these PaperName values.
            PaperCollection = HPGLPaperWork
        End If

    End Sub

End Class
