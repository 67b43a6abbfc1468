Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain: the design-rule check windows, the clearance (gap) window, the board comparison and
''' the signal option page, opened from the main window with a board loaded (CadMainTests). The
''' check engine is the Nclstd stand-in, which finds no errors.
''' </summary>
Public Class CadDrcTests

    Private Shared ReadOnly Property Forms() As cad_main有償版.My.MyProject.MyForms
        Get
            Return cad_main有償版.My.MyProject.Forms
        End Get
    End Property

    Friend Shared OpenPath As String = ""
    Friend Shared Answer As String = "Yes"
    ''' <summary>
    ''' Answers the message boxes a job shows (OK, or Answer), each handed to noted first, and its
    ''' file dialog, open or save (OpenPath).
    ''' </summary>
    Friend Shared Function Answering(Optional ByVal noted As Action(Of Form) = Nothing) As Timer
        Dim tm As New Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If f.GetType().Name.Contains("MessageBox") Then
                                        If noted IsNot Nothing Then noted(f)
                                        Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text.Replace("&", "") = Answer)
                                        If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
                                    ElseIf f.GetType().Name = "DialogForm" AndAlso OpenPath <> "" Then
                                        f.Controls.OfType(Of ComboBox).Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = OpenPath
                                        OpenPath = ""
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    Friend Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim limit = Date.Now.AddSeconds(20)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The test board with two planes and an empty signal table, as the checks read them.</summary>
    Private Shared Sub OpenBoard()
        CadMainTests.OpenBoard()
        With DataSet.ActiveBoardFile
            .PLayer.SetPNo(0, 3)
            .PLayer.SetPNo(1, 1) : .PLayer.SetP_ZOK(1, 1)
            .PLayer.SetPNo(2, 2) : .PLayer.SetP_ZOK(2, 1)
            .Signal.Clear()
            .Signal.Add(New SigInf With {.sid = 7})
        End With
    End Sub

    ''' <summary>Clicks a ribbon item as the mouse does (its MenuButton's MouseUp).</summary>
    Private Shared Sub Ribbon(ByVal name As String)
        Dim b As Control = Forms.MIRACLE_1.MainMenuTab.Controls.Find(name, True)(0)
        CadMainTests.Raise(b.Controls(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    ''' <summary>
    ''' The rule rows of a DRC tab (row 0 is the header); each rule's error layer is chosen as the
    ''' user does: a click on its label, then on layer 2 in the list that opens.
    ''' </summary>
    Private Shared Function SetErrorLayers(ByVal page As Control, ByVal label As Integer, ByVal rules As Integer) As Control
        Dim rows As Control = page.Controls.OfType(Of GenericDRCTabpage).First().Controls(0)
        For r As Integer = 1 To rules
            CadMainTests.Raise(rows.Controls(r).Controls(label), "OnClick", EventArgs.Empty)
            Dim lst = page.Controls.OfType(Of ListBox).First()
            lst.SelectedIndex = 1
            CadMainTests.Raise(lst, "OnClick", EventArgs.Empty)
            Assert.Equal(" 2", rows.Controls(r).Controls(label).Text)
        Next
        Return rows
    End Function

    <Fact>
    Public Sub DesignRuleCheckRunsFromTheRibbon()
        Dim tm = Answering()
        OpenBoard()
        Ribbon("Rbn_DesignRuleCheck")
        Dim f = Forms.formDRC2
        Assert.True(f.Visible)
        ' a rule a plane, then the special checks
        Assert.Equal(2, FILE_LYOUT.DRCP.Length)
        Assert.Equal(ListData.spno + 1, FILE_LYOUT.DRC3.Length)
        SetErrorLayers(f.Pnl_CheckList, 4, 2)
        Assert.Equal(2S, FILE_LYOUT.DRCP(1).ERR_Renamed)
        f.cmdExec.PerformClick()
        WaitFor(Function() FILE_LYOUT.DRCP(1).exe(0) <> -1)
        Assert.Equal(0S, FILE_LYOUT.DRCP(0).exe(0))
        Assert.Equal(0S, FILE_LYOUT.DRCP(1).exe(0))
        f.Close()
        WaitFor(Function() Not f.Visible)
        ' Rules kept in the older layout, one record of 1280 bytes, are read, not replaced.
        Dim old(1279) As Byte : old(6) = 5
        IO.File.WriteAllBytes(FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "DRC"), old)
        Ribbon("Rbn_DesignRuleCheck")
        Assert.Equal(5S, FILE_LYOUT.DRCP(0).ERR_Renamed)
        Forms.formDRC2.Close()
        tm.Stop()
    End Sub

    ''' <summary>Writing the rules to a file keeps the results of the run and the special checks' ticks.</summary>
    <Fact>
    Public Sub WritingTheRulesKeepsTheResults()
        Dim tm = Answering()
        OpenBoard()
        Ribbon("Rbn_DesignRuleCheck")
        Dim f = Forms.formDRC2
        SetErrorLayers(f.Pnl_CheckList, 4, 2)
        f.cmdExec.PerformClick()
        WaitFor(Function() FILE_LYOUT.DRCP(1).exe(0) <> -1)
        Dim ticks = FILE_LYOUT.DRC3.Select(Function(d) d.flg(0)).ToArray()
        Dim rules = IO.Path.Combine(IO.Path.GetTempPath(), "rules" & Guid.NewGuid().ToString("N") & ".DRC")
        OpenPath = rules
        f.cmdPut.PerformClick()
        Assert.True(IO.File.Exists(rules))
        Assert.Equal(0S, FILE_LYOUT.DRCP(1).exe(0))
        Assert.Equal(ticks, FILE_LYOUT.DRC3.Select(Function(d) d.flg(0)).ToArray())
        f.Close()
        WaitFor(Function() Not f.Visible)
        tm.Stop()
    End Sub

    <Fact>
    Public Sub SpecialCheckLimitIsStoredForItsOwnRow()
        Dim tm = Answering()
        OpenBoard()
        Ribbon("Rbn_DesignRuleCheck")
        Dim f = Forms.formDRC2
        Dim rows As Control = f.Pnl_CheckList.Controls.OfType(Of GenericDRCTabpage).First().Controls(0)
        ' row 3 is the first special check, after the two plane rules; its Min box
        Dim third = FILE_LYOUT.DRC3(2).value(0)
        rows.Controls(3).Controls(2).Controls(0).Text = "0.25"
        Assert.Equal(0.25F, FILE_LYOUT.DRC3(0).value(0))
        Assert.Equal(third, FILE_LYOUT.DRC3(2).value(0))
        Answer = "No"
        f.Close()
        WaitFor(Function() Not f.Visible)
        Answer = "Yes"
        tm.Stop()
    End Sub

    <Fact>
    Public Sub DrcReportWritesItsSheets()
        Dim tm = Answering()
        OpenBoard()
        Ribbon("Rbn_DesignRuleCheck")
        Dim f = Forms.formDRC2
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "drcrep_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim cwd = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            f.Report.PerformClick()
        Finally
            Environment.CurrentDirectory = cwd
        End Try
        ' saved in the current folder under the book's own name
        Dim text = IO.File.ReadAllText(IO.Path.Combine(dir, "Book1"))
        ' the overview sheet, then the detail sheet after it
        Assert.Matches("(?s)^\[概要\].*設計者.*実行.*\[詳細\].*チェック項目\t内容", text.Replace(vbCr, ""))
        f.Close()
        WaitFor(Function() Not f.Visible)
        tm.Stop()
    End Sub

    <Fact>
    Public Sub PaidDesignRuleCheckRunsBehindTheKey()
        Dim tm = Answering()
        OpenBoard()
        ' the protect-key check leaves the unpaid viewer's DRC item hidden; its handler is tried
        Assert.False(Forms.MIRACLE_1.a5(11).Available)
        Forms.MIRACLE_1.a5_Click(Forms.MIRACLE_1.a5(11), EventArgs.Empty)
        Dim f = Forms.formDRC
        Assert.True(f.Visible)
        Assert.Equal(3, f.TabControl1.TabPages.Count)
        SetErrorLayers(f.TabControl1.TabPages(0), 9, 2)
        f.cmdExec.PerformClick()
        WaitFor(Function() FILE_LYOUT.DRCP(1).exe(0) <> -1)
        Assert.Equal(0S, FILE_LYOUT.DRCP(0).exe(0))
        Assert.Equal(0S, FILE_LYOUT.DRCP(1).exe(0))
        f.Close()
        WaitFor(Function() Not f.Visible)
        tm.Stop()
    End Sub

    <Fact>
    Public Sub PaidDesignRuleCheckKeepsItsResultsWhenTheRulesAreSaved()
        Dim tm = Answering()
        OpenBoard()
        Forms.MIRACLE_1.a5_Click(Forms.MIRACLE_1.a5(11), EventArgs.Empty)
        Dim f = Forms.formDRC
        SetErrorLayers(f.TabControl1.TabPages(0), 9, 2)
        f.cmdExec.PerformClick()
        WaitFor(Function() FILE_LYOUT.DRCP(1).exe(0) <> -1)
        ' the rules saved to a file of their own, written with the results cleared
        Dim saved = IO.Path.Combine(IO.Path.GetTempPath(), "rules_" & Guid.NewGuid().ToString("N") & ".DRC")
        OpenPath = saved
        f.cmdPut.PerformClick()
        Assert.True(IO.File.Exists(saved))
        ' while the results of the run stay
        Assert.Equal(0S, FILE_LYOUT.DRCP(0).exe(0))
        Assert.Equal(0S, FILE_LYOUT.DRCP(1).exe(0))
        f.Close()
        WaitFor(Function() Not f.Visible)
        tm.Stop()
    End Sub

    <Fact>
    Public Sub GapWindowOpensForTheRuleClicked()
        Dim tm = Answering()
        OpenBoard()
        Forms.MIRACLE_1.a5_Click(Forms.MIRACLE_1.a5(11), EventArgs.Empty)
        Dim f = Forms.formDRC
        Dim rows As Control = f.TabControl1.TabPages(0).Controls.OfType(Of GenericDRCTabpage).First().Controls(0)
        ' the clearance of the second rule
        CadMainTests.Raise(rows.Controls(2).Controls(6), "OnClick", EventArgs.Empty)
        Dim g = Forms.frmPTN_Gap
        Assert.True(g.Visible)
        Assert.Equal(1, f.GetGapPrmID())
        g.Close()
        ' not saving the rules, which have no error layer yet
        Answer = "No"
        f.Close()
        WaitFor(Function() Not f.Visible)
        Answer = "Yes"
        tm.Stop()
    End Sub

    <Fact>
    Public Sub GapWindowReloadedForAnotherRuleMarksItsLayer()
        Dim tm = Answering()
        OpenBoard()
        Forms.MIRACLE_1.a5_Click(Forms.MIRACLE_1.a5(11), EventArgs.Empty)
        Dim f = Forms.formDRC
        Dim rows As Control = f.TabControl1.TabPages(0).Controls.OfType(Of GenericDRCTabpage).First().Controls(0)
        ' the window opened for the second rule, then reloaded for the first
        CadMainTests.Raise(rows.Controls(2).Controls(6), "OnClick", EventArgs.Empty)
        CadMainTests.Raise(rows.Controls(1).Controls(6), "OnClick", EventArgs.Empty)
        Dim g = Forms.frmPTN_Gap
        Dim ply = FILE_LYOUT.DRCP(0).ply
        Assert.Equal("Ｐ" & Str(ply), g.pnlPLay(ply).Text)
        Assert.Equal(ColorTranslator.FromOle(&HFFFF), g.pnlPLay(ply).BackColor)
        g.Close()
        Answer = "No"
        f.Close()
        WaitFor(Function() Not f.Visible)
        Answer = "Yes"
        tm.Stop()
    End Sub

    <Fact>
    Public Sub BoardComparisonPlacesBothBoards()
        Dim tm = Answering()
        Dim second = CadMainTests.NewBoard()
        OpenBoard()
        Dim first = FileLyoutModule.B_FILE_NAME
        OpenPath = second
        Ribbon("Rbn_Comparison")
        Dim f = Forms.frmCmp
        Assert.True(f.Visible)
        ' the two boards are children of a dummy board, placed by layer 274's records
        Assert.Equal("DUMMY.PCB", IO.Path.GetFileName(FileLyoutModule.B_FILE_NAME.Replace("\", "/")))
        Assert.Equal(2, DataSet.ActiveBoardFile.CLD.DataCount)
        Dim placed As New List(Of Integer)
        For i = CInt(BoadFileModule.TF_IX(274).SP) To CInt(BoadFileModule.TF_IX(274).EP) - 1
            Dim r = BoadFileModule.TF_DT(i)
            If r.flg = 1 AndAlso r.IID = 13 AndAlso r.typ = 23 Then placed.Add(CInt(r.R(7)))
        Next
        Assert.Equal({0, 1}, placed)
        Assert.Equal(3, Forms.MIRACLE_1.OpenFileTab.TabCount)
        f.Close()
        WaitFor(Function() Not f.Visible)
        Assert.Equal(first, FileLyoutModule.B_FILE_NAME)
        tm.Stop()
    End Sub

    ''' <summary>
    ''' Gerber pairing of data 1 a, b with data 2 a, c (numbered 4 and 5 in their own set) lists c
    ''' below the separator. Pairing data-1 a with c there puts the displaced a in its place,
    ''' unpaired, with the number c had.
    ''' </summary>
    <Fact>
    Public Sub GerberPairingLeavesTheDisplacedFileUnpaired()
        Dim f As New frmCmp With {.Owner = Forms.MIRACLE_1}
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim g = CType(GetType(frmCmp).GetField("GbrFil", flags).GetValue(f), GBER_PRC.SouData(,))
        g(0, 0).NO = 2 : g(0, 1).FIL = "a.gbr" : g(0, 1).NO = 1 : g(0, 2).FIL = "b.gbr" : g(0, 2).NO = 2
        g(1, 0).NO = 2 : g(1, 1).FIL = "a.gbr" : g(1, 1).NO = 4 : g(1, 2).FIL = "c.gbr" : g(1, 2).NO = 5
        ' a number left past data 1's files by an earlier, longer set
        g(0, 4).NO = 7
        GetType(frmCmp).GetMethod("AssociateGbr", flags).Invoke(f, Nothing)
        f.lstGbr1.SelectedIndex = 0
        CadMainTests.Raise(f.lstGbr1, "OnClick", EventArgs.Empty)
        f.lstGbr2.SelectedIndex = 3
        CadMainTests.Raise(f.lstGbr2, "OnClick", EventArgs.Empty)
        Assert.Equal({"c.gbr", "", New String("-"c, 40), "a.gbr"}, f.lstGbr2.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        ' c pairs with data-1 a and takes its number; a, unpaired, takes c's
        Assert.Equal({1S, 1S, 0S, 5S, 0S}, {g(1, 2).ZOK, g(1, 2).NO, g(1, 1).ZOK, g(1, 1).NO, g(0, 4).ZOK})
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NormalDisplayAfterBlinkingRestoresTheBoardColours()
        Dim tm = Answering()
        Dim second = CadMainTests.NewBoard()
        OpenBoard()
        Dim first = FileLyoutModule.B_FILE_NAME
        Dim own = Enumerable.Range(1, 299).Select(Function(i) DataSet.ActiveBoardFile.Tfix.GetAt(i).L_COL).ToArray()
        OpenPath = second
        Ribbon("Rbn_Comparison")
        Dim f = Forms.frmCmp
        ' two blink ticks, then the normal display (its button is hidden, so its click is raised)
        Dim tick = f.GetType().GetMethod("Timer1_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        tick.Invoke(f, {f, EventArgs.Empty}) : tick.Invoke(f, {f, EventArgs.Empty})
        f.chkBlink.Checked = False
        CadMainTests.Raise(f.selOrd, "OnClick", EventArgs.Empty)
        Dim board = CType(DataSet.Instance.FileManager.Find(first), BoardFile)
        Assert.Equal(own, Enumerable.Range(1, 299).Select(Function(i) board.Tfix.GetAt(i).L_COL).ToArray())
        f.Close()
        WaitFor(Function() Not f.Visible)
        tm.Stop()
    End Sub

    <Fact>
    Public Sub SignalOptionPageSetsTheSignalDisplay()
        Dim tm = Answering()
        OpenBoard()
        FileLyoutModule.DSigCol = 0
        Ribbon("Rbn_Setting")
        Dim f = Forms.frmOptions
        f.TreeView1.SelectedNode = f.TreeView1.Nodes.Find("Signal", True)(0)
        Dim page = f.SplitContainer1.Panel2.Controls(0)
        Assert.IsType(Of Signal)(page)
        ' colour by signal, with blinking
        page.Controls.OfType(Of RadioButton)().Last().Checked = True
        page.Controls.OfType(Of CheckBox)().Last().Checked = True
        f.Button3.PerformClick()
        Assert.Equal(5S, FileLyoutModule.DSigCol)
        tm.Stop()
    End Sub
End Class
