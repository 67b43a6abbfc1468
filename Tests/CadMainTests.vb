Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain: the viewer's main window as the program opens it (My.Forms.MIRACLE_1), with a
''' small two-layer board loaded as the open job loads one, and the view jobs of its menus,
''' drawing area and keys.
''' </summary>
Public Class CadMainTests

    Friend Shared ReadOnly Property Main() As MIRACLE_1
        Get
            Return cad_main有償版.My.MyProject.Forms.MIRACLE_1
        End Get
    End Property

    Private Shared ReadOnly Property Work() As work_dw
        Get
            Return cad_main有償版.My.MyProject.Forms.work_dw
        End Get
    End Property

    ''' <summary>A board 100 x 80 with a line on layers 1 and 2, written part by part.</summary>
    Friend Shared Function NewBoard() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "view_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim name = IO.Path.Combine(dir, "VIEW.PCB")
        Dim files = DataSet.Instance().FileManager
        Dim board As New BoardFile(name)
        files.Add(board, 0, 0)
        board.PLayer.Load(name) : board.Apt.Load(name) : board.Stack.Load(name) : board.Tfdt.Load(name)
        board.InitializeTfix()
        board.Netz.FromArray(New NETZOKU_Module.NETZOKU() {board.Netz.CreateControlData()})
        For layer As Short = 1 To 2
            board.TFDT_SOU_set(layer)
        Next
        For layer As Short = 270 To 274
            board.TFDT_SOU_set(layer)
        Next
        board.Tfix.SetMINMAX(0, 0, 100, 80)
        board.Apt.Add(10S, ShapeType.Circle, New Single() {0.2F, 0, 0, 0, 0})
        ' layers 1 and 2: the top and bottom copper (attributes 2 and 12) of physical layers 1 and 2
        For layer As Short = 1 To 2
            board.PLayer.Add(New P_TBL_MODULE.P_TBL With {.PNo = CByte(layer), .P_ZOK = 1})
            Dim pc As New PC_TBL
            pc.PNo = layer : pc.LNO = layer : pc.L_ZOK = If(layer = 1, 2S, 12S)
            pc.L_COL = If(layer = 1, &HFF, &HFF00) : pc.F_COL = pc.L_COL
            board.Pcnv.Add(pc)
        Next
        ' the layer count and one, as the program keeps it
        board.PLayer.DataCount = 3
        For layer As Short = 1 To 2
            Dim rec As New TFDATA_MODULE.TFDATA
            rec.Initialize()
            rec.flg = 1 : rec.typ = 1 : rec.L = layer : rec.DCD = 10 : rec.RID = 1
            rec.R(0) = 10 : rec.R(1) = 10 * layer : rec.R(2) = 90 : rec.R(3) = 10 * layer
            Dim sp As Integer = CInt(board.Tfix.GetAt(layer).SP)
            board.Tfdt.SetAt(sp, rec)
            board.Tfix.SetEP(layer, sp + 1)
        Next
        board.Tfix.Save(name) : board.Tfdt.Save(name) : board.Apt.Save(name)
        board.PLayer.Save(name) : board.Pcnv.Save(name) : board.Stack.Save(name) : board.Netz.Save(name)
        files.Remove(board)
        Return name
    End Function

    ''' <summary>
    ''' The main window started as My.Application starts it, and a board loaded as ONE_P loads the
    ''' one the open job names.
    ''' </summary>
    Friend Shared Sub OpenBoard()
        Main.Show()
        Application.DoEvents()
        FileLyoutModule.MENU_code = 1
        FileLyoutModule.B_FILE_NAME = NewBoard()
        SYS_PARA_SET(0)
        PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
        PCB_LOAD_OKOK()
        FileLyoutModule.MENU_code = 999
        REDRAW_WIN()
        Application.DoEvents()
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does (its protected On... method).</summary>
    Friend Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public,
                              Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    Private Shared Sub Click(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Raise(Work.P1, "OnMouseDown", New MouseEventArgs(button, 1, x, y, 0))
        Raise(Work.P1, "OnMouseUp", New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    <Fact>
    Public Sub ZoomInAndOutScaleTheView()
        OpenBoard()
        Dim before = FileLyoutModule.BAI
        Main.a2(0).PerformClick()
        Assert.Equal(before * Zooms_Key, FileLyoutModule.BAI)
        Main.a2(1).PerformClick()
        Assert.Equal(before, FileLyoutModule.BAI)
    End Sub

    <Fact>
    Public Sub ZoomAreaCentresTheViewOnTheBox()
        OpenBoard()
        Dim cx = (Work.ConvX(40) + Work.ConvX(120)) / 2, cy = (Work.ConvY(50) + Work.ConvY(110)) / 2
        Main.a2(2).PerformClick()
        Assert.Equal(63S, FileLyoutModule.MENU_code)
        Click(MouseButtons.Left, 40, 50)
        Click(MouseButtons.Left, 120, 110)
        Assert.Equal(cx, FileLyoutModule.ViewPoint.X, 3)
        Assert.Equal(cy, FileLyoutModule.ViewPoint.Y, 3)
        Assert.True(FileLyoutModule.BAI > 1)
    End Sub

    <Fact>
    Public Sub LineWidthDisplayCyclesItsModes()
        OpenBoard()
        Dim before = haba_sw
        Main.a2(4).PerformClick()
        Assert.Equal((before + 1) Mod 3, CInt(haba_sw))
        Assert.Equal(haba_sw <> 0, Main.a2(4).Checked)
    End Sub

    <Fact>
    Public Sub SolderSideViewMirrorsTheBoard()
        OpenBoard()
        Main.a2(16).PerformClick()
        Assert.True(Main.a2(16).Checked)
        Assert.Equal(1S, BRD_Mrr)
        Main.a2(16).PerformClick()
        Assert.False(Main.a2(16).Checked)
        Assert.Equal(0S, BRD_Mrr)
    End Sub

    <Fact>
    Public Sub RotateKeyTurnsTheView()
        OpenBoard()
        Dim before = DrawRotate
        Raise(Work, "OnKeyDown", New KeyEventArgs(Keys.T))
        Assert.Equal(before + 90, DrawRotate)
    End Sub

    <Fact>
    Public Sub ArrowKeyScrollsTheView()
        OpenBoard()
        Main.a2(0).PerformClick()
        Dim before = FileLyoutModule.MX1
        Raise(Work, "OnKeyDown", New KeyEventArgs(Keys.Right))
        Assert.True(FileLyoutModule.MX1 > before)
    End Sub

    <Fact>
    Public Sub LayerSwitchesOffAndOn()
        OpenBoard()
        Dim tou = FileLyoutModule.SOU_NO_TOU(FileLyoutModule.TOP_SOU_NO)
        Assert.Equal(0, CInt(BoadFileModule.TF_IX(tou).KASI))
        Raise(Main.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Assert.Equal(1, CInt(BoadFileModule.TF_IX(tou).KASI))
        Raise(Main.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Assert.Equal(0, CInt(BoadFileModule.TF_IX(tou).KASI))
    End Sub

    <Fact>
    Public Sub CodeSwapRunsOnTheActiveLayerWhileItIsShown()
        OpenBoard()
        ' The top layer made the active one, as its layer button makes it.
        FileLyoutModule.ACT_SOU_NO = FileLyoutModule.SOU_NO_TOU(FileLyoutModule.TOP_SOU_NO)
        FileLyoutModule.MENU_code = 33
        Using swap As New ONE_P
            ' The swap takes its from-code (none chosen: 0) into SEL_DCD only on a shown layer.
            DD_Data_MODULE.SEL_DCD = 99
            Raise(Main.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            swap.D_CODE_CHANG()
            Assert.Equal(99S, DD_Data_MODULE.SEL_DCD)
            Raise(Main.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            swap.D_CODE_CHANG()
            Assert.Equal(0S, DD_Data_MODULE.SEL_DCD)
        End Using
        FileLyoutModule.MENU_code = 999
    End Sub

    <Fact>
    Public Sub LayerBarScrollsAfterItsRangeCollapsed()
        OpenBoard()
        ' The layer buttons' panel, as the layer-button mode shows it (an earlier layer-list
        ' switch may have hidden it).
        Dim shown = Main.yoko.Visible
        Main.yoko.Visible = True
        Try
            ' All layers fit: the bar's range collapses to 1..1.
            FileLyoutModule.SOU_NO_MAX = 0
            Main.YOKO_BTN_SET(1)
            Assert.Equal(1, Main.vs1.Maximum)
            ' Then more layers than rows: the range widens and the bar takes the value asked for.
            FileLyoutModule.SOU_NO_MAX = 60
            Main.YOKO_BTN_SET(3)
            Assert.Equal(3, Main.vs1.Value)
        Finally
            LAY_COL_NAME_SET(0)
            Main.YOKO_BTN_SET(1)
            Main.yoko.Visible = shown
        End Try
    End Sub

    <Fact>
    Public Sub LayerListDrawsItsRows()
        OpenBoard()
        Dim list = Main.LayerList
        ' A layer row as the inputs add one (Gerber input: GBER_PRC.frm.vb).
        Dim tou = FileLyoutModule.SOU_NO_TOU(FileLyoutModule.TOP_SOU_NO)
        DD_Data_MODULE.LayerDatas.Add(New LayerData("TOP", tou, Color.Red))
        list.Items.Add(New ListViewItem(New String() {CStr(list.Items.Count), CStr(0), "Color"}))
        Using bmp As New Bitmap(200, 20), g = Graphics.FromImage(bmp)
            For column As Integer = 0 To 1
                Dim item = list.Items(0)
                While item.SubItems.Count <= column
                    item.SubItems.Add("")
                End While
                Raise(list, "OnDrawSubItem", New DrawListViewSubItemEventArgs(g, New Rectangle(0, 0, 200, 20), item,
                      item.SubItems(column), 0, column, list.Columns(column), ListViewItemStates.Default))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CheckAddedWhileAGroupIsOpenNamesItsEntry()
        OpenBoard()
        Dim list = Main.LayerList
        ' A same-net group on the top line, as the same-net save adds one, shown opened: its
        ' child row carries the group's number and item number 1, as a click on the glyph adds it.
        Dim tou = FileLyoutModule.SOU_NO_TOU(FileLyoutModule.TOP_SOU_NO)
        Dim sp = CInt(BoadFileModule.TF_IX(tou).SP)
        Dim group As New LDLConnectData("NET", New RP0_TBL_MODULE.RP0_TBL(0, sp, sp, -1, -1, 0, -1))
        DD_Data_MODULE.LayerDatas.Add(group)
        Dim num = DD_Data_MODULE.LayerDatas.Count - 1
        list.Items.Add(New ListViewItem(New String() {CStr(num), CStr(0), "Color"}))
        group.State = True
        list.Items.Add(New ListViewItem(New String() {CStr(num), CStr(1), "u", "e", "o"}))
        ' A check run from the check window appends an entry and its row.
        Main.HW_Check("CHECK", -1, 0, 999, 0)
        Assert.Equal(DD_Data_MODULE.LayerDatas.Count - 1, CInt(list.Items(list.Items.Count - 1).Text))
    End Sub

    <Fact>
    Public Sub LayerColourComesFromThePalette()
        OpenBoard()
        Dim tou = FileLyoutModule.SOU_NO_TOU(FileLyoutModule.TOP_SOU_NO)
        Raise(Main.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
        Dim palette = cad_main有償版.My.MyProject.Forms.frmPalette
        Assert.True(palette.Visible)
        Dim swatch = palette.c(3)
        Raise(swatch, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Dim ole = ColorTranslator.ToOle(swatch.BackColor) And &HFFFFFF
        Assert.Equal(ole, BoadFileModule.TF_IX(tou).L_COL)
        Assert.Equal(swatch.BackColor.ToArgb(), Main.L_COL(0).BackColor.ToArgb())
        palette.Close()
    End Sub

    <Fact>
    Public Sub ToolBarAndStatusBarToggle()
        OpenBoard()
        Dim tool = Main.tbrButton.Visible, status = Main.sita.Visible
        Main.a2(30).PerformClick()
        Main.a2(50).PerformClick()
        Assert.Equal(Not tool, Main.tbrButton.Visible)
        Assert.Equal(Not status, Main.sita.Visible)
        Main.a2(30).PerformClick()
        Main.a2(50).PerformClick()
        Assert.Equal(tool, Main.tbrButton.Visible)
        Assert.Equal(status, Main.sita.Visible)
    End Sub

    <Fact>
    Public Sub MouseWheelZooms()
        OpenBoard()
        Dim before = FileLyoutModule.BAI
        Raise(Work.P1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 200, 200, 120))
        Assert.True(FileLyoutModule.BAI > before)
        Raise(Work.P1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 200, 200, -120))
        Assert.Equal(before, FileLyoutModule.BAI, 3)
    End Sub

    <Fact>
    Public Sub GripScrollMovesTheView()
        OpenBoard()
        Main.a2(0).PerformClick()
        Dim grip = CType(FileLyoutModule.MGRIP, MouseButtons)
        Dim before = FileLyoutModule.MX1
        Dim dx = Work.ConvX(220) - Work.ConvX(200)
        Raise(Work.P1, "OnMouseDown", New MouseEventArgs(grip, 1, 220, 200, 0))
        Raise(Work.P1, "OnMouseMove", New MouseEventArgs(grip, 0, 200, 200, 0))
        Raise(Work.P1, "OnMouseUp", New MouseEventArgs(grip, 1, 200, 200, 0))
        Assert.Equal(before + dx, FileLyoutModule.MX1, 3)
    End Sub

    ''' <summary>How many screen pixels of a small square of the drawing area are not red.</summary>
    Private Shared Function NotRed(ByVal centre As Point) As Integer
        Using bmp As New Bitmap(9, 9), g = Graphics.FromImage(bmp)
            g.CopyFromScreen(Work.P1.PointToScreen(centre - New Size(4, 4)), Point.Empty, bmp.Size)
            For x = 0 To 8
                For y = 0 To 8
                    If bmp.GetPixel(x, y).ToArgb() <> Color.Red.ToArgb() Then NotRed += 1
                Next
            Next
        End Using
    End Function

    <Fact>
    Public Sub RedrawRepaintsTheDrawingArea()
        OpenBoard()
        ' The viewer marks the board's reference point (TF_IX(278), here the board's lower left
        ' corner) with a small cross; the board itself is drawn by the engine.
        Dim mark() As PointF = {New PointF(BoadFileModule.TF_IX(278).KGX, BoadFileModule.TF_IX(278).KGY)}
        Work.P1Graphics.ToPixelsPoints(mark)
        Dim p As New Point(CInt(mark(0).X), CInt(mark(0).Y) - 10)
        ' the window on top, with its pending paints done, before the area is painted red
        Main.Activate()
        Application.DoEvents()
        Using g = Work.P1.CreateGraphics()
            g.Clear(Color.Red)
        End Using
        Assert.Equal(0, NotRed(p))
        Main.a2(3).PerformClick()
        Assert.True(NotRed(p) > 0)
    End Sub

    <Fact>
    Public Sub BoardListSortsByTheClickedColumn()
        Main.Show()
        Dim list = cad_main有償版.My.MyProject.Forms.MOJI
        list.Show()
        list.LV1.Items.Clear()
        For Each row In {"A|Z", "B|X", "C|Y"}
            list.LV1.Items.Add(New ListViewItem(row.Split("|"c)))
        Next
        Raise(list.LV1, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"B", "C", "A"}, list.LV1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        list.Close()
    End Sub

    ''' <summary>A design file input whose converter cannot be started (none is here) says so and
    ''' leaves no board named, as none was read.</summary>
    <Fact>
    Public Sub DesignFileInputThatFailsSaysSoAndNamesNoBoard()
        OpenBoard()
        Dim said = 0
        Dim tm = CadDrcTests.Answering(Sub(f) said += 1)
        Try
            Main.DSN_IN(1)
        Finally
            tm.Dispose()
        End Try
        Assert.Equal("", FileLyoutModule.B_FILE_NAME)
        Assert.Equal(1, said)
        ' the board files the converter fills were set out under its names
        Assert.True(IO.File.Exists(PathUtility.POST_DIR & "DesignFile.PCB"))
    End Sub

End Class
