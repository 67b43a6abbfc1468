Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain: the pattern tools and net displays of the main window's menus (copper area, same
''' net and pin info, ratsnest, part nets, V/G pins, the home view with its pick and map set-up),
''' the blink window and its D-code/ST-code search, the hole marks and the check mode, run on a
''' loaded board (CadMainTests). The engine is the Nclstd stand-in, which finds nothing.
''' </summary>
Public Class CadPatternTests

    Private Shared ReadOnly Property Forms() As cad_main有償版.My.MyProject.MyForms
        Get
            Return cad_main有償版.My.MyProject.Forms
        End Get
    End Property

    Private Shared ReadOnly Property Main() As MIRACLE_1
        Get
            Return CadMainTests.Main
        End Get
    End Property

    ''' <summary>Runs a job on the loaded test board, its message boxes answered meanwhile.</summary>
    Private Shared Sub OnBoard(ByVal job As Action)
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            job()
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>Ends the report viewer (REPORT.exe) that the job started on the file, by its id.</summary>
    Friend Shared Sub CloseViewer(ByVal file As String, ByVal since As Date)
        For Each p In Process.GetProcesses()
            Dim cmd = ""
            Try
                cmd = IO.File.ReadAllText("/proc/" & p.Id & "/cmdline")
                If cmd.Contains("REPORT.exe") AndAlso cmd.Contains(file) AndAlso p.StartTime >= since.AddSeconds(-1) Then p.Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub

    <Fact>
    Public Sub CopperAreaWritesItsReport()
        OnBoard(Sub()
                    Dim report = PathUtility.PUT_DIR & UpgradeUtility.ResourcesGetString(8769)
                    Dim since = Date.Now
                    ' the paid item is hidden in the unpaid viewer; its handler is tried
                    Main.a5_Click(Main.a5(12), EventArgs.Empty)
                    Dim f = Forms.frmPTN_ETC
                    Try
                        Assert.True(f.Visible)
                        Assert.Equal(199S, FileLyoutModule.MENU_code)
                        f.txtPrec.Text = "0.05"
                        f.cmbOLay.SelectedIndex = 2
                        Assert.Equal(2, outlay)
                        f.cmdLineCut.PerformClick()
                        Assert.True(IO.File.GetLastWriteTime(report) >= since.AddSeconds(-1))
                        Assert.Contains(FileLyoutModule.B_FILE_NAME, IO.File.ReadAllText(report, Text.Encoding.GetEncoding(932)))
                        f.Close()
                        ' the resolution and outer layer kept for the next time
                        Assert.Equal("0.05", SubFileLyoutModule.Config().View().CopperRes)
                        Assert.Equal("2", SubFileLyoutModule.Config().View().OutwardLay)
                        Assert.Equal(999S, FileLyoutModule.MENU_code)
                    Finally
                        CloseViewer(report, since)
                    End Try
                End Sub)
    End Sub

    <Fact>
    Public Sub SameNetAndPinInfoPicksOnTheBoard()
        OnBoard(Sub()
                    Main.a3(0).PerformClick()
                    Try
                        Assert.Equal(55S, FileLyoutModule.MENU_code)
                        Assert.True(Forms.NET_VWIE.Visible)
                        Dim lay = Forms.frmPTN_PhLay
                        Assert.True(lay.Visible)
                        Assert.Equal("Potential", lay.Tag)
                        ' a pick on the drawing area, which the stand-in answers with nothing
                        RP_TBL_CNT = 5
                        CadMainTests.Raise(Forms.work_dw.P1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                        CadMainTests.Raise(Forms.work_dw.P1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                        Assert.Equal(-1, RP_TBL_CNT)
                        Assert.Equal(55S, FileLyoutModule.MENU_code)
                    Finally
                        Forms.frmPTN_PhLay.Close()
                        Forms.NET_VWIE.Close()
                    End Try
                End Sub)
    End Sub

    <Fact>
    Public Sub RatsnestSwitchesOnAndOff()
        OnBoard(Sub()
                    Main.a3(3).PerformClick()
                    Assert.Equal(1S, FileLyoutModule.NET_DSP)
                    Assert.True(Main.a3(3).Checked)
                    Main.a3(3).PerformClick()
                    Assert.Equal(0S, FileLyoutModule.NET_DSP)
                    Assert.False(Main.a3(3).Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub PartNetsWaitForAPartUntilSwitchedOff()
        OnBoard(Sub()
                    Main.a3(4).PerformClick()
                    Assert.Equal(179S, FileLyoutModule.MENU_code)
                    Assert.True(Main.a3(4).Checked)
                    Main.a3(4).PerformClick()
                    Assert.Equal(999S, FileLyoutModule.MENU_code)
                End Sub)
    End Sub

    <Fact>
    Public Sub VGPinsSwitchOnAndOff()
        OnBoard(Sub()
                    ' the display starts as the user's settings left it
                    Dim shown = FileLyoutModule.NET_VGDSP
                    Main.a3(6).PerformClick()
                    Assert.Equal(1S - shown, FileLyoutModule.NET_VGDSP)
                    Main.a3(6).PerformClick()
                    Assert.Equal(shown, FileLyoutModule.NET_VGDSP)
                End Sub)
    End Sub

    <Fact>
    Public Sub HomeViewTakesTheCurrentWindow()
        OnBoard(Sub()
                    Main.a2(0).PerformClick()
                    Dim width = FileLyoutModule.MX2 - FileLyoutModule.MX1
                    Main.a2(10).PerformClick()
                    Assert.Equal(CSng(FileLyoutModule.MX1), CSng(FileLyoutModule.X_MIN))
                    Assert.Equal(CSng(FileLyoutModule.MX2), CSng(FileLyoutModule.X_MAX))
                    Assert.True(Math.Abs(width - FileLyoutModule.SYS_PARA(1)) < 0.001)
                    Assert.Equal(1.0!, FileLyoutModule.BAI)
                End Sub)
    End Sub

    <Fact>
    Public Sub LayerBlinksUntilTheWindowCloses()
        OnBoard(Sub()
                    Main.a2(11).PerformClick()
                    Dim f = Forms.frmBrink
                    Dim list = f.Controls.OfType(Of ListBox).First()
                    Assert.Equal(2, list.Items.Count)
                    list.SelectedIndex = 1
                    Assert.Equal(2, Blink_SOU_NO)
                    Assert.True(Blink_Lay)
                    Assert.True(Main.Timer7.Enabled)
                    f.Close()
                    Assert.False(Blink_Lay)
                    Assert.Equal(DD_Data_MODULE.ShowStatus.Hide, mini_win_ON(40))
                End Sub)
    End Sub

    ''' <summary>The test board with a stack table, its layer 2 line made a land of ST code 10.</summary>
    Private Shared Sub AddLand()
        With DataSet.ActiveBoardFile
            .Stack.Add(10S, New Short() {0, 0, 0, 0, 0, 0, 0, 10}, 0S)
            .Stack.DataCount = 1
            Dim i = CInt(BoadFileModule.TF_IX(2).SP)
            Dim land = BoadFileModule.TF_DT(i)
            land.typ = 13
            .Tfdt.SetAt(i, land)
        End With
    End Sub

    <Fact>
    Public Sub CodeSearchFindsLinesByDCodeAndLandsByStCode()
        OnBoard(Sub()
                    AddLand()
                    Dim b As Control = Main.MainMenuTab.Controls.Find("Rbn_DcodeHoleSeach", True)(0)
                    CadMainTests.Raise(b.Controls(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                    Dim f = Forms.frmBrink
                    Try
                        Assert.Equal(1, Blink_SW)
                        Dim list = f.Controls.OfType(Of ListBox).First()
                        Assert.Equal({"D10", "ST10"}, list.Items.Cast(Of String)().ToArray())
                        Dim count = f.Controls.OfType(Of Label).First()
                        ' the land carries code 10 too, as its stack
                        list.SelectedIndex = 0
                        Assert.Equal("1", count.Text)
                        list.SelectedIndex = 1
                        Assert.Equal("1", count.Text)
                    Finally
                        f.Close()
                    End Try
                End Sub)
    End Sub

    <Fact>
    Public Sub HoleMarksSwitchFromTheirWindow()
        OnBoard(Sub()
                    ' the paid item stays disabled in the unpaid viewer; its click is tried
                    GetType(ToolStripItem).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main._a1_HoleView, {EventArgs.Empty})
                    Dim f = Forms.HoleView
                    Try
                        Dim check = f.Controls.OfType(Of CheckBox).First()
                        Assert.Equal(Hole_View, check.Checked)
                        check.Checked = Not check.Checked
                        Assert.Equal(check.Checked, Hole_View)
                        check.Checked = Not check.Checked
                        Assert.Equal(check.Checked, Hole_View)
                    Finally
                        f.Close()
                    End Try
                End Sub)
    End Sub

    ''' <summary>Fills the check mode window as the user does and presses OK.</summary>
    Private Shared Sub EnterCheck(ByVal name As String, ByVal min As String)
        Dim f = Forms.frmCheckMode
        Assert.True(f.Visible)
        Dim boxes = f.Controls.OfType(Of TextBox).ToArray()
        boxes(0).Text = name
        boxes(1).Text = min
        boxes(2).Text = "1"
        f.Controls.OfType(Of Button).First().PerformClick()
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub CheckModeAddsACheckThenRedoesIt()
        OnBoard(Sub()
                    Dim n = LayerDatas.Count
                    Main._ll_CheckMode.PerformClick()
                    EnterCheck("W", "0.1")
                    Assert.Equal(n + 1, LayerDatas.Count)
                    Dim check = Assert.IsType(Of CheckData)(LayerDatas(n))
                    Assert.Equal("W", check.Name)
                    Assert.Equal(0.1, check._Min)
                    ' its property item loads the entry, and OK replaces it in place
                    ' the list's window made, as the layer list view makes it
                    Dim h = Main.LayerList.Handle
                    Main.LayerList.Items(n).Selected = True
                    Main._ll_Property.PerformClick()
                    Assert.Equal("W", Forms.frmCheckMode.Controls.OfType(Of TextBox).First().Text)
                    EnterCheck("W2", "0.2")
                    Assert.Equal(n + 1, LayerDatas.Count)
                    Assert.Equal("W2", LayerDatas(n).Name)
                    Assert.Equal(0.2, CType(LayerDatas(n), CheckData)._Min)
                End Sub)
    End Sub

    <Fact>
    Public Sub LayerCheckTakesTheLinesInItsSizeRange()
        OnBoard(Sub()
                    Dim n = LayerDatas.Count
                    ' the 0.2 lines of layer 1, checked from 0.1 and from 0.3 to 1
                    For Each min In {"0.1", "0.3"}
                        Main._ll_CheckMode.PerformClick()
                        Forms.frmCheckMode.Controls.OfType(Of ComboBox).First().SelectedIndex = 1
                        EnterCheck("L" & min, min)
                    Next
                    Assert.Single(CType(LayerDatas(n), CheckData).Items)
                    Assert.Empty(CType(LayerDatas(n + 1), CheckData).Items)
                End Sub)
    End Sub

    ''' <summary>The search on a board made by Gerber input, whose stack table holds no record.</summary>
    <Fact>
    Public Sub CodeSearchCountsTheFiguresOfAGerberMadeBoard()
        Using New CadInputTests()
            CadInputTests.GerberInput()
        End Using
        Main.a3_Click(Main.a3(32), EventArgs.Empty)
        Dim f = Forms.frmBrink
        Try
            ' the scratch board's D10, then the files' codes in turn, and no ST code
            Dim list = f.Controls.OfType(Of ListBox).First()
            Assert.Equal({"D10", "D11", "D12", "D13", "D14"}, list.Items.Cast(Of String)().ToArray())
            ' the two rectangle flashes of the top, the line of the bottom
            list.SelectedItem = "D12"
            Assert.Equal("2", f.Controls.OfType(Of Label).First().Text)
            list.SelectedItem = "D14"
            Assert.Equal("1", f.Controls.OfType(Of Label).First().Text)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The Gerber input's outline of a flash (GBER_PRC.RinMake) with a polygon tool, on the loaded
    ''' board: its first corner lies at the tool's rotation.
    ''' </summary>
    <Fact>
    Public Sub PolygonFlashOutlineStartsAtTheToolsRotation()
        OnBoard(Sub()
                    ' a square tool 1 across turned 45 degrees, flashed at (50, 40)
                    Dim board = DataSet.ActiveBoardFile
                    board.Apt.Add(20S, CType(8, ShapeType), New Single() {1, 4, 45, 0, 0})
                    Assert.Equal(2, board.Apt.DataCount)
                    Dim sp = CInt(BoadFileModule.TF_IX(1).SP)
                    Dim rec As New TFDATA_MODULE.TFDATA
                    rec.Initialize()
                    rec.flg = 1 : rec.IID = 2 : rec.typ = 2 : rec.RID = 1 : rec.L = 1 : rec.DCD = 20
                    rec.R(0) = 50 : rec.R(1) = 40
                    board.Tfdt.SetAt(sp, rec)
                    ' a start angle left by earlier work
                    DD_Data_MODULE.a = 0
                    Using f As New GBER_PRC
                        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                        Assert.Equal(4S, GetType(GBER_PRC).GetMethod("RinMake", flags).Invoke(f, New Object() {CSng(sp), 2S}))
                        ' rows of 7 values; the first corner on the diagonal, 0.5 from the centre
                        Dim rows = CType(GetType(GBER_PRC).GetField("_RinTbl0", flags).GetValue(f), Integer())
                        Dim d = 0.5 * Math.Cos(Math.PI / 4) * 100000
                        Assert.InRange(rows(1), 5000000 + d - 1, 5000000 + d + 1)
                        Assert.InRange(rows(2), 4000000 + d - 1, 4000000 + d + 1)
                    End Using
                End Sub)
    End Sub

    ''' <summary>
    ''' The clear-area step of the Gerber input (GBER_PRC._PD_Proc) on the loaded board: a flash
    ''' inside a clear circle is written into the circle's outline row by row, and a straight row
    ''' that follows an arc row is written as a straight segment.
    ''' </summary>
    <Fact>
    Public Sub ClearAreaWritesAStraightRowAfterAnArcAsStraight()
        OnBoard(Sub()
                    ' a clear circle of radius 5 at (50, 40) on layer 1 and a D10 flash at its centre
                    Dim board = DataSet.ActiveBoardFile
                    Dim sp = CInt(BoadFileModule.TF_IX(1).SP)
                    Dim rec As New TFDATA_MODULE.TFDATA
                    rec.Initialize()
                    rec.flg = 1 : rec.typ = 10 : rec.R(0) = 50 : rec.R(1) = 40 : rec.R(2) = 5
                    board.Tfdt.SetAt(sp + 1, rec)
                    rec.typ = 2 : rec.R(2) = 0
                    board.Tfdt.SetAt(sp + 2, rec)
                    board.Tfix.SetEP(1, sp + 3)
                    Dim act = FileLyoutModule.ACT_SOU_NO
                    FileLyoutModule.ACT_SOU_NO = 1
                    Using f As New GBER_PRC
                        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                        Dim pd = CType(GetType(GBER_PRC).GetField("PD_Tbl", flags).GetValue(f), GBER_PRC.LP_PD)
                        pd.Add(1, sp + 1, 0)
                        pd.Add(2, sp + 2, 0)
                        ' the flash's outline rows as the engine converts them, here a half circle closed by
                        ' its straight chord, then the end mark
                        GetType(GBER_PRC).GetField("_RinTbl2", flags).SetValue(f, New Integer() {
                            0, 4990000, 4000000, 5010000, 4000000, 10000, 0,
                            0, 5010000, 4000000, 4990000, 4000000, 0, 0,
                            -1, 0, 0, 0, 0, 0, 0, 0})
                        Try
                            Assert.Equal(0, GetType(GBER_PRC).GetMethod("_PD_Proc", flags).Invoke(f, Nothing))
                        Finally
                            FileLyoutModule.ACT_SOU_NO = act
                        End Try
                        ' the circle's new head and the two rows
                        Assert.Equal(CSng(sp + 6), BoadFileModule.TF_IX(1).EP)
                        ' the stand-in engine keeps no fields, so the chord's are read where PUTFIELD_TFDT took them
                        Assert.Equal(0, DD_Data_MODULE.WW1(0).L(2))
                        Assert.Equal(0.0, DD_Data_MODULE.WW1(0).R(4))
                    End Using
                End Sub)
    End Sub

    ''' <summary>
    ''' The aperture list read of the Gerber window sets its options as APTEXT.PRM holds them: the
    ''' unit (mil) and the first line skipped, each in its own group.
    ''' </summary>
    <Fact>
    Public Sub ApertureListReadTakesTheSavedUnitAndFirstLineOptions()
        OnBoard(Sub()
                    Dim prm = PathUtility.SYS_DIR & "APTEXT.PRM"
                    Dim kept = If(IO.File.Exists(prm), IO.File.ReadAllBytes(prm), Nothing)
                    Dim para As New ASCII_PARA
                    para.Initialize()
                    For i = 0 To 6
                        para.knm(i) = ""
                    Next
                    para.Poji(5) = 2
                    para.Poji(6) = 1
                    FileUtility.BinaryPutOriginal(prm, para)
                    Dim list = IO.Path.Combine(IO.Path.GetTempPath(), "apt" & Guid.NewGuid().ToString("N") & ".txt")
                    IO.File.WriteAllText(list, "D10 C 0.254" & vbCrLf & "D11 C 0.5" & vbCrLf)
                    Dim f = Forms.GBER_PRC
                    Try
                        ' the window asks for the Gerber files first
                        CadDrcTests.OpenPath = CadInputTests.DataFile("gerber/TOP.GTL")
                        f.Show()
                        CadDrcTests.OpenPath = list
                        CadMainTests.Raise(f.DCode_READ, "OnClick", EventArgs.Empty)
                        Assert.True(f._Opt2_2.Checked)
                        Assert.True(f._Opt3_1.Checked)
                    Finally
                        CadDrcTests.OpenPath = ""
                        f.Close()
                        IO.File.Delete(list)
                        If kept Is Nothing Then IO.File.Delete(prm) Else IO.File.WriteAllBytes(prm, kept)
                    End Try
                End Sub)
    End Sub
End Class
