Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain: the table and settings dialogs (aperture, stack and layer tables, layer names,
''' options, palettes, the measurement window), opened from the main window with a board loaded
''' (CadMainTests).
''' </summary>
Public Class CadSettingsTests

    Private Shared ReadOnly Property Forms() As cad_main有償版.My.MyProject.MyForms
        Get
            Return cad_main有償版.My.MyProject.Forms
        End Get
    End Property

    Private Shared Sub Ribbon(ByVal name As String)
        Dim b As Control = CadMainTests.Main.MainMenuTab.Controls.Find(name, True)(0)
        CadMainTests.Raise(b.Controls(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    ''' <summary>Names the file in the save dialog that a job shows next.</summary>
    Private Shared Function SavingAs(ByVal path As String) As Timer
        Dim tm As New Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If f.GetType().Name = "DialogForm" AndAlso path <> "" Then
                                        f.Controls.OfType(Of ComboBox).Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = path
                                        path = ""
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>The D codes of an aperture file, as a board reads it.</summary>
    Private Shared Function Codes(ByVal name As String) As List(Of Integer)
        Dim apt As New AptCollection()
        apt.Load(name)
        Dim list As New List(Of Integer)
        For i = 1 To apt.DataCount
            list.Add(apt.GetAt(i).cd)
        Next
        Return list
    End Function

    <Fact>
    Public Sub ApertureTableAddsCodesAndSavesAndLoadsAptFiles()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_DcodeSetting")
            Dim f = Forms.AP_TBL
            Assert.True(f.Visible)
            Assert.Equal("D10", f._D_COD_0.Text.Trim())
            Dim apt = IO.Path.Combine(IO.Path.GetDirectoryName(FileLyoutModule.B_FILE_NAME), "COPY.APT")
            Using s = SavingAs(apt)
                f.FM_cmd(2).PerformClick()
            End Using
            Assert.Equal({10}, Codes(apt))
            ' a code below 10 is refused; D11 of 0.3 is added and applied to the board's file
            f._KYIN_0.Text = "5"
            CadMainTests.Raise(f._KYIN_0, "OnLeave", EventArgs.Empty)
            Assert.Equal("", f._KYIN_0.Text)
            f._KYIN_0.Text = "11"
            CadMainTests.Raise(f._KYIN_0, "OnLeave", EventArgs.Empty)
            f._KYIN_1.Text = "0.3"
            CadMainTests.Raise(f._KYIN_1, "OnLeave", EventArgs.Empty)
            Assert.Equal("D11", f._D_COD_1.Text.Trim())
            f.FM_cmd(0).PerformClick()
            Assert.Equal({10, 11}, Codes(FileLyoutModule.B_FILE_NAME))
            ' the saved file brings back D10 alone
            CadDrcTests.OpenPath = apt
            f.FM_cmd(4).PerformClick()
            Assert.Equal("D10", f._D_COD_0.Text.Trim())
            Assert.Equal("D***", f._D_COD_1.Text.Trim())
            ' a text list imported (header line, commas): D12 OVAL, its sizes with X and Y prefixes
            Dim txt = IO.Path.Combine(IO.Path.GetDirectoryName(apt), "APLIST.TXT")
            IO.File.WriteAllText(txt, "CODE,SHAPE,X,Y" & vbCrLf & "D12,OVAL,X0.4,Y0.2" & vbCrLf)
            CadDrcTests.OpenPath = txt
            CadMainTests.Raise(f.FM_cmd(4), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
            Dim since = Date.Now
            f._Cmd_ASCII_0.PerformClick()
            CadPatternTests.CloseViewer(PathUtility.PUT_DIR & "Work.txt", since)
            Dim d12 = Enumerable.Range(1, BoadFileModule.DC_TBL_MAX()).Select(Function(i) BoadFileModule.DC_TBL(i)).Single(Function(a) a.cd = 12)
            Assert.Equal({0.4F, 0.2F}, {d12.R0, d12.R1})
            f.FM_cmd(1).PerformClick()
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Cancel on a code being edited, after the table was scrolled and with the code field cleared,
    ''' closes the edit panel and brings the buttons back.
    ''' </summary>
    <Fact>
    Public Sub ApertureTableCancelAfterAScrollClosesTheEditPanel()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_DcodeSetting")
            Dim f = Forms.AP_TBL
            CadMainTests.Raise(f._D_COD_0, "OnClick", EventArgs.Empty)
            Assert.True(f.TOROKU.Visible)
            CadMainTests.Raise(f.VS1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 0))
            f._KYIN_0.Text = ""
            f.DC_CAN.PerformClick()
            Assert.False(f.TOROKU.Visible)
            Assert.True(f.FM_cmd(1).Visible)
            f.FM_cmd(1).PerformClick()
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a job that changes the user's settings (SYSTEM.PAR, App.Config), then puts the files
    ''' back and the settings as they were before it.
    ''' </summary>
    Private Shared Sub KeepingSettings(ByVal job As Action)
        Dim files = {PathUtility.SYS_DIR & "SYSTEM.PAR", PathUtility.SettingDir & "App.Config", PathUtility.SettingDir & "KeyAction"}
        Dim kept = files.Select(Function(n) If(IO.File.Exists(n), IO.File.ReadAllBytes(n), Nothing)).ToArray()
        Dim para = SYS_PARA.ToArray(), com = SYS_COM(0), pcb = PathUtility.PCB_DIR
        ' the settings held now, read back after the job
        DataSet.Instance().SystemValues.Save()
        Try
            job()
        Finally
            DataSet.Instance().SystemValues.Load()
            For i = 0 To files.Length - 1
                If kept(i) Is Nothing Then IO.File.Delete(files(i)) Else IO.File.WriteAllBytes(files(i), kept(i))
            Next
            Array.Copy(para, SYS_PARA, para.Length) : SYS_COM(0) = com : PathUtility.PCB_DIR = pcb
        End Try
    End Sub

    <Fact>
    Public Sub OptionPagesSaveTheSettings()
        Dim tm = CadDrcTests.Answering()
        Try
            KeepingSettings(
                Sub()
                    CadMainTests.OpenBoard()
                    Ribbon("Rbn_Setting")
                    Dim f = Forms.frmOptions
                    Dim hatch = SYS_PARA(2), zoom = SubFileLyoutModule.Config().Custom.CenterZoom
                    ' drawing: grid limit 7; a hatching pitch of 0 is refused and the old one kept
                    f.TreeView1.SelectedNode = f.TreeView1.Nodes.Find("DrawingStyle", True)(0)
                    Dim style = CType(f.SplitContainer1.Panel2.Controls(0), DrawingStyle)
                    style._txt_sys_in_3.Text = "7"
                    style._txt_sys_in_2.Text = "0"
                    ' mouse: zoom about the centre switched
                    f.TreeView1.SelectedNode = f.TreeView1.Nodes.Find("Mouse", True)(0)
                    Dim mouse = CType(f.SplitContainer1.Panel2.Controls(0), Operation)
                    mouse._chk_zoom_center.Checked = zoom = 0
                    ' board drawing: reference names on the back only
                    f.TreeView1.SelectedNode = f.TreeView1.Nodes.Find("DrawingInfo", True)(0)
                    Dim info = CType(f.SplitContainer1.Panel2.Controls(0), DrawingInfo)
                    info._chk_ref_front.Checked = False
                    info._chk_ref_back.Checked = True
                    f.Button3.PerformClick()
                    Assert.False(f.Visible)
                    Assert.Equal(If(zoom = 0, 1, 0), SubFileLyoutModule.Config().Custom.CenterZoom)
                    Assert.Equal(2, SubFileLyoutModule.Config().SysVal.REF_TYPE)
                    ' SYSTEM.PAR read again
                    SYS_PARA(2) = 0 : SYS_PARA(3) = 0
                    DataSet.Instance().Par.Load()
                    Assert.Equal(7.0F, SYS_PARA(3))
                    Assert.Equal(hatch, SYS_PARA(2))
                End Sub)
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LayerNamesAreSavedAsTheSystemNames()
        Dim tm = CadDrcTests.Answering()
        Dim atr = PathUtility.SYS_DIR & "System.atr"
        Dim kept = If(IO.File.Exists(atr), IO.File.ReadAllBytes(atr), Nothing)
        Try
            CadMainTests.OpenBoard()
            CadMainTests.Main.a1(90).PerformClick()
            Dim f = Forms.frmLayerName
            Assert.True(f.Visible)
            Assert.Equal(DataSet.Instance().Atr.Attr(1).znm.Trim(), f.txtLName(1).Text.Trim())
            f.txtLName(1).Text = "FIRST"
            CadMainTests.Raise(f.txtLName(1), "OnLeave", EventArgs.Empty)
            f.cmdOK.PerformClick()
            Dim read As New SysAtrFile()
            read.Load(atr)
            Assert.Equal("FIRST", read.Attr(1).znm.Trim())
            ' the layer list names the board's layer of that attribute anew
            Assert.Equal("1:FIRST", FileLyoutModule.ACT_SOU_NAME(1))
            ' closing with a name changed and not saved asks, and Yes saves it
            f.txtLName(2).Text = "SECOND"
            CadMainTests.Raise(f.txtLName(2), "OnLeave", EventArgs.Empty)
            f.Close()
            CadDrcTests.WaitFor(Function() Not f.Visible)
            read.Load(atr)
            Assert.Equal("SECOND", read.Attr(2).znm.Trim())
        Finally
            tm.Dispose()
            If kept Is Nothing Then IO.File.Delete(atr) Else IO.File.WriteAllBytes(atr, kept)
            DataSet.Instance().Atr.Load()
        End Try
    End Sub

    ''' <summary>The layer names saved into a named file and loaded back from it.</summary>
    <Fact>
    Public Sub LayerNamesAreSavedToAndLoadedFromANamedFile()
        Dim tm = CadDrcTests.Answering()
        Dim atr = IO.Path.Combine(IO.Path.GetTempPath(), "names" & Guid.NewGuid().ToString("N") & ".atr")
        Try
            CadMainTests.OpenBoard()
            CadMainTests.Main.a1(90).PerformClick()
            Dim f = Forms.frmLayerName
            ' row 2: the focused box (row 1) writes its name back when the rows are redrawn
            f.txtLName(2).Text = "NAMED"
            CadMainTests.Raise(f.txtLName(2), "OnLeave", EventArgs.Empty)
            Using s = SavingAs(atr)
                f.cmdPut.PerformClick()
            End Using
            Assert.True(IO.File.Exists(atr))
            f.txtLName(2).Text = "OTHER"
            CadMainTests.Raise(f.txtLName(2), "OnLeave", EventArgs.Empty)
            CadDrcTests.OpenPath = atr
            f.cmdGet.PerformClick()
            Assert.Equal("NAMED", f.txtLName(2).Text.Trim())
            ' closed without saving the system names
            CadDrcTests.Answer = "No"
            f.Close()
            CadDrcTests.WaitFor(Function() Not f.Visible)
        Finally
            CadDrcTests.Answer = "Yes"
            tm.Dispose()
            DataSet.Instance().Atr.Load()
        End Try
    End Sub

    ''' <summary>A names file cut short is not loaded, and the user is told so.</summary>
    <Fact>
    Public Sub LayerNamesFromAShortFileAreRefusedWithAMessage()
        Dim told As New List(Of Form)
        Dim tm = CadDrcTests.Answering(Sub(m) told.Add(m))
        Dim atr = IO.Path.Combine(IO.Path.GetTempPath(), "short" & Guid.NewGuid().ToString("N") & ".atr")
        Try
            IO.File.WriteAllBytes(atr, New Byte(99) {})
            CadMainTests.OpenBoard()
            CadMainTests.Main.a1(90).PerformClick()
            Dim f = Forms.frmLayerName
            Dim name = f.txtLName(1).Text
            CadDrcTests.OpenPath = atr
            f.cmdGet.PerformClick()
            Assert.NotEmpty(told)
            Assert.Equal(name, f.txtLName(1).Text)
            f.Close()
            CadDrcTests.WaitFor(Function() Not f.Visible)
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The pattern file beside the board: none there is no error, and its via and area rows are
    ''' read field by field.
    ''' </summary>
    <Fact>
    Public Sub PatternFileIsReadWithItsViasAndAreas()
        Dim shown = 0
        Dim tm = CadDrcTests.Answering(Sub(f) shown += 1)
        Try
            CadMainTests.OpenBoard()
            mdlPTN_Input.GetPtnFile()
            Assert.Equal(0, shown)
            IO.File.WriteAllLines(IO.Path.ChangeExtension(FileLyoutModule.B_FILE_NAME, "PTN"),
                                  {"[PatternVia]", "Via = 1,2,0,1,2,3,3", "[PatternAreaDRC]", "Area = 1,10,20,30,40,1,2,3,0,1,0"})
            mdlPTN_Input.GetPtnFile()
            Assert.Equal(0, shown)
            Assert.Equal(1S, mdlPTN_Input.nVI_TBL)
            Assert.Equal({1S, 1S, 3S}, mdlPTN_Input.VI_TBL(0).rf)
            Assert.Equal({2S, 2S, 3S}, mdlPTN_Input.VI_TBL(0).RT)
            Assert.Equal(1S, mdlPTN_Input.nArDRC)
            Dim area = mdlPTN_Input.ArDRC(0)
            Assert.Equal({10.0, 20.0, 30.0, 40.0}, {area.pt(0).X, area.pt(0).Y, area.pt(1).X, area.pt(1).Y})
            Assert.Equal({1S, 2S, 3S, 1S}, {area.PNo, area.CL, area.wdt, area.fg})
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The pattern file is written beside the board named, and one that cannot be written is reported.
    ''' </summary>
    <Fact>
    Public Sub PatternFileThatCannotBeWrittenIsReported()
        Dim shown = 0
        Dim tm = CadDrcTests.Answering(Sub(f) shown += 1)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "ptn" & Guid.NewGuid().ToString("N"))
        Try
            CadMainTests.OpenBoard()
            mdlPTN_Input.GetPtnFile("", True)
            IO.Directory.CreateDirectory(dir)
            mdlPTN_Input.PutPtnFile(1, IO.Path.Combine(dir, "B.PCB"))
            Assert.Equal(0, shown)
            Assert.Contains("PadMinimumWidth = ", IO.File.ReadAllText(IO.Path.Combine(dir, "B.PTN")))
            mdlPTN_Input.PutPtnFile(1, IO.Path.Combine(dir, "none", "B.PCB"))
            Assert.Equal(1, shown)
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>The pattern input's net display item shows the signal net display.</summary>
    <Fact>
    Public Sub PatternNetDisplayItemShowsTheSignalNetDisplay()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            PTN_SubCmd = 1 : mdlPTN_Input.crctb = 0 : NET_PBTN = 0
            mdlPTN_Input.SetItemKessen(998)
            Assert.Equal(4S, PTN_SubCmd)
            Assert.True(Forms.frmSig.Visible)
            Forms.frmSig.Close()
        Finally
            PTN_SubCmd = 0
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>A stored conduction keeps its branches when the selection changes after it.</summary>
    <Fact>
    Public Sub StoredConductionKeepsItsBranches()
        Dim live = mdlPTN_Input.BranchInx
        Try
            mdlPTN_Input.BranchInx = New List(Of Integer) From {0, 2}
            mdlPTN_Input.ConCt = 0
            mdlPTN_Input.StrConduction()
            mdlPTN_Input.BranchInx.Clear()
            Assert.Equal({0, 2}, mdlPTN_Input.ConTb(0).BInx)
        Finally
            mdlPTN_Input.ClrConduction()
            mdlPTN_Input.BranchInx = live
        End Try
    End Sub

    <Fact>
    Public Sub MeasureWindowShowsTheDistanceOfTwoClicks()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_Measure")
            Dim f = Forms.HOLE_OTHR
            Assert.True(f.Visible)
            Assert.Equal(100S, FileLyoutModule.MENU_code)
            f.Measure.Checked = True
            Dim w = Forms.work_dw
            For Each x In {100, 200}
                CadMainTests.Raise(w.P1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, 100, 0))
                CadMainTests.Raise(w.P1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, 100, 0))
                CadMainTests.Raise(w.P1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, 100, 0))
            Next
            CadDrcTests.WaitFor(Function() f.LL(0).Text.Trim() <> "" AndAlso f.LL(0).Text.Trim() <> "---")
            Assert.Equal(StringUtility.GDS(Math.Abs(w.ConvX(200) - w.ConvX(100))), f.LL(0).Text.Trim())
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub LayerAttributeIsSetFromTheLayerButton()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Dim layer = FileLyoutModule.ACT_SOU_NO
            CadMainTests.Raise(CadMainTests.Main.sou(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
            Dim f = Forms.ZokuSet
            Assert.True(f.Visible)
            ' both layers still named alike: refused, the window stays
            f.Cmd1.PerformClick()
            Assert.True(f.Visible)
            ' the active layer made bottom copper (attribute 12), the first physical layer
            f.Zok_Lay.SelectedIndex = 11
            Assert.Equal(12S, BoadFileModule.TF_IX(layer).L_ZOK)
            f.Cmd1.PerformClick()
            CadDrcTests.WaitFor(Function() Not f.Visible)
            Assert.False(f.Visible)
            Assert.Equal(1S, BoadFileModule.TF_IX(layer).PNo)
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LayerAttributeOffCopperTakesTheLastPhysicalNumber()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Dim layer = FileLyoutModule.ACT_SOU_NO
            CadMainTests.Raise(CadMainTests.Main.sou(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
            Dim f = Forms.ZokuSet
            ' the active layer made a non-copper layer (attribute 3): it takes the number after the
            ' copper layers, 3 at least, and the physical table is numbered up to it
            f.Zok_Lay.SelectedIndex = 2
            f.Cmd1.PerformClick()
            CadDrcTests.WaitFor(Function() Not f.Visible)
            Assert.Equal(3S, BoadFileModule.TF_IX(layer).PNo)
            Assert.Equal(CByte(3), BoadFileModule.PL_TBL(3).PNo)
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PaletteColoursTheLayerClicked()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Dim m = CadMainTests.Main
            Dim layer = mdlPTN_Input.GetLayerNoBT(m.sou(0).Text)
            CadMainTests.Raise(m.L_COL(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
            Dim f = Forms.frmPalette
            Assert.True(f.Visible)
            Dim pick = If(f.c(3).BackColor.ToArgb() = m.L_COL(0).BackColor.ToArgb(), f.c(4), f.c(3))
            CadMainTests.Raise(pick, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            Dim ole = ColorTranslator.ToOle(pick.BackColor) And &HFFFFFF
            Assert.Equal(pick.BackColor.ToArgb(), m.L_COL(0).BackColor.ToArgb())
            Assert.Equal(ole, BoadFileModule.TF_IX(layer).L_COL)
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PaidTablesStayBehindTheKeyAndPartColoursNeedParts()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            ' the unpaid viewer opens neither the physical layer table nor the layer display sets
            Ribbon("Rbn_LayerSetting")
            CadMainTests.Main.a5_Click(CadMainTests.Main.a5(20), EventArgs.Empty)
            Assert.False(Forms.P_LAY.Visible)
            Assert.False(Forms.frmDisLay.Visible)
            ' a board without parts has no part colours: refused with a message
            Assert.Equal(0S, DD_Data_MODULE.PcolTbl(0).col)
            CadMainTests.Main.PartCol.PerformClick()
            Assert.False(Forms.frmSigCol.Visible)
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The stack table of a board without a .STK file and of a board made by Gerber input (its
    ''' template's table): the first ST code is added, the same code again refused.
    ''' </summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub StackTableAddsTheFirstCodeAndRefusesItAgain(ByVal gerber As Boolean)
        Dim tm = CadDrcTests.Answering()
        Try
            If gerber Then
                Using New CadInputTests()
                    CadInputTests.GerberInput()
                End Using
            Else
                CadMainTests.OpenBoard()
            End If
            Ribbon("Rbn_STcodeSetting")
            Dim f = Forms.STC_TBL
            Assert.True(f.Visible)
            Assert.Equal(0S, BoadFileModule.ST_TABL(0).SCD)
            For Each again In {False, True}
                f.DIN(8).Text = "3"
                f.DIN(9).Text = "1.2"
                f._OK_0.PerformClick()
                Assert.Equal(1S, BoadFileModule.ST_TABL(0).SCD)
                Assert.Equal(3S, BoadFileModule.ST_TABL(1).SCD)
            Next
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StackTableSizeEntryAddsARoundApertureOfThatSize()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_STcodeSetting")
            Dim f = Forms.STC_TBL
            f.DIN(8).Text = "3"
            f.DIN(9).Text = "1.2"
            f._OK_0.PerformClick()
            ' size entry: a drill size in field 7 makes a new round aperture from code 10000
            CadMainTests.Raise(f._N_TYP_1, "OnClick", EventArgs.Empty)
            f.DIN(7).Text = "0.3"
            CadMainTests.Raise(f.DIN(7), "OnLeave", EventArgs.Empty)
            Dim apt = BoadFileModule.DC_TBL(BoadFileModule.DC_TBL_MAX())
            Assert.Equal(10000S, apt.cd)
            Assert.Equal(0.3F, apt.R(0))
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StackTableCopiesNothingFromACodeNotInTheTable()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_STcodeSetting")
            Dim f = Forms.STC_TBL
            ' copy code 3, which the empty table lacks, to codes 5 to 6
            f._PCMD_2.PerformClick()
            f.DIN(10).Text = "3"
            f.DIN(11).Text = "5"
            f.DIN(12).Text = "6"
            f._OK_1.PerformClick()
            Assert.Equal(0S, BoadFileModule.ST_TABL(0).SCD)
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StackTableJumpBoxClearsACodeBeyondItsRange()
        Dim tm = CadDrcTests.Answering()
        Try
            CadMainTests.OpenBoard()
            Ribbon("Rbn_STcodeSetting")
            Dim f = Forms.STC_TBL
            ' Enter in the jump box with a number no stack code can take
            f.DIN(13).Text = "40000"
            CadMainTests.Raise(f.DIN(13), "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("", f.DIN(13).Text.Trim())
            f.Close()
        Finally
            tm.Dispose()
        End Try
    End Sub
End Class
