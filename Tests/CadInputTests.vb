Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Xunit
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain's input jobs as the main window runs them: Gerber input and the board report, the
''' board saved and opened again (board folder and compressed archive), ODB++ input, and the inputs
''' the protect key keeps out of the viewer. The dialogs the jobs open are answered as a user
''' answers them: file dialogs with the names queued in Answers, message boxes with OK or Yes.
''' </summary>
Public Class CadInputTests
    Implements IDisposable
    Friend Shared ReadOnly Answers As New Queue(Of String)
    Friend Shared ReadOnly OnForm As New Dictionary(Of String, Action(Of Form))
    Private Shared ReadOnly Typed As New Dictionary(Of Form, Tuple(Of Date, String))
    Private Shared WithEvents Answerer As Timer

    Shared Sub New()
        Answerer = New Timer With {.Interval = 100}
    End Sub

    ''' <summary>Dialogs are answered only while a test of this class runs.</summary>
    Public Sub New()
        Answerer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
        Answers.Clear()
        OnForm.Clear()
    End Sub

    Private Shared ReadOnly Property Main() As MIRACLE_1
        Get
            Return cad_main有償版.My.MyProject.Forms.MIRACLE_1
        End Get
    End Property

    Friend Shared Function DataFile(ByVal name As String, <CallerFilePath> Optional ByVal here As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(here), "Data", name)
    End Function

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t = o.GetType()
        While t IsNot Nothing
            Dim f = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Answers what is open: a file dialog with the next queued name (Mono's dialog: its name box
    ''' and its open/save button), a message box and the viewer's own MSGBX with OK or Yes, and a
    ''' form named in OnForm with its action, once.
    ''' </summary>
    Private Shared Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        ' A dialog's form is shown again for the dialog's next use, which takes the next name.
        For Each f In Typed.Keys.Where(Function(x) Not x.Visible).ToList()
            Typed.Remove(f)
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            Dim dlg = Field(f, "owner")
            If TypeOf dlg Is FileDialog Then
                ' The dialog is answered once it has settled, and again while it stays open.
                If Not Typed.ContainsKey(f) Then
                    If Answers.Count > 0 Then Typed(f) = Tuple.Create(Now, Answers.Dequeue())
                ElseIf (Now - Typed(f).Item1).TotalMilliseconds >= 500 Then
                    Typed(f) = Tuple.Create(Now, Typed(f).Item2)
                    CType(Field(dlg, "fileNameComboBox"), Control).Text = Typed(f).Item2
                    Dim b = CType(Field(dlg, "openSaveButton"), Button)
                    f.BeginInvoke(New Action(AddressOf b.PerformClick))
                End If
            ElseIf f.GetType().Name.Contains("MessageBox") Then
                Dim b = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "OK" OrElse x.Text.Replace("&", "") = "Yes")
                If b IsNot Nothing Then f.BeginInvoke(New Action(AddressOf b.PerformClick)) Else f.Close()
            ElseIf TypeOf f Is MSGBX Then
                Dim b = CType(f, MSGBX)._CMD_0
                f.BeginInvoke(New Action(AddressOf b.PerformClick))
            ElseIf OnForm.ContainsKey(f.Name) Then
                Dim act = OnForm(f.Name)
                OnForm.Remove(f.Name)
                f.BeginInvoke(New Action(Sub() act(f)))
            End If
        Next
    End Sub

    Friend Shared Sub Pump(ByVal until As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim t0 = Now
        While Not until() AndAlso (Now - t0).TotalSeconds < seconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Records of the active board by layer and kind: "1:L2 A1 F3" is layer 1 with two
    ''' lines, one arc and three flashes.</summary>
    Friend Shared Function Records() As String
        Dim s As New List(Of String)
        For layer = 1 To 255
            Dim ix = BoadFileModule.TF_IX(layer)
            If ix.flg = 0 OrElse ix.EP <= ix.SP Then Continue For
            Dim lines = 0, arcs = 0, flashes = 0
            For i = CInt(ix.SP) To CInt(ix.EP) - 1
                Dim d = BoadFileModule.TF_DT(i)
                If d.flg <> 1 OrElse d.L <> layer Then Continue For
                If d.typ = 1 Then lines += 1
                If d.typ = 4 Then arcs += 1
                If d.typ = 2 Then flashes += 1
            Next
            s.Add(layer & ":L" & lines & " A" & arcs & " F" & flashes)
        Next
        Return String.Join("|", s)
    End Function

    ''' <summary>The Gerber input of the main window (a1(60)) given the two files of the test board,
    ''' or the files named.</summary>
    Friend Shared Sub GerberInput(ByVal ParamArray files() As String)
        If files.Length = 0 Then files = {DataFile("gerber/TOP.GTL"), DataFile("gerber/BOTTOM.GBL")}
        Main.Show()
        Application.DoEvents()
        Answers.Enqueue(String.Join(" ", files.Select(Function(f) """" & f & """")))
        Main.a1_Click(Main.a1(60), EventArgs.Empty)
        Application.DoEvents()
    End Sub

    Private Const Board As String = "1:L2 A1 F3|2:L1 A0 F0"

    <Fact>
    Public Sub GerberInputReadsTheFilesAndTheReportCountsThem()
        GerberInput()
        Assert.Equal(Same(PathUtility_PCB("Gerber.pcb")), Same(FileLyoutModule.B_FILE_NAME))
        Assert.Equal(Board, Records())
        ' The board report (a3(30)) counts the three flashes as pads.
        Main.a3_Click(Main.a3(30), EventArgs.Empty)
        Pump(Function() cad_main有償版.My.MyProject.Forms.Breport.Visible)
        Assert.Equal("3", cad_main有償版.My.MyProject.Forms.Breport.Lbl2(7).Text)
        cad_main有償版.My.MyProject.Forms.Breport._Cmd1_1.PerformClick()
    End Sub

    ''' <summary>Offset and scale records may give the A value alone, without B.</summary>
    <Fact>
    Public Sub GerberInputReadsOffsetAndScaleWithoutB()
        Dim dir = Path.Combine(Path.GetTempPath(), "gbr" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim gbr = Path.Combine(dir, "TOP.GTL")
        File.WriteAllText(gbr, String.Join(vbCrLf, "%FSLAX24Y24*%", "%MOMM*%", "%OFA1.0*%", "%SFA1.0*%",
            "%ADD10C,0.2540*%", "D10*", "X0Y0D02*", "X100000Y0D01*", "X50000Y25000D03*", "M02*") & vbCrLf)
        GerberInput(gbr)
        Assert.Equal("1:L1 A0 F1", Records())
    End Sub

    ''' <summary>More than 30 files picked at once each become a layer.</summary>
    <Fact>
    Public Sub GerberInputReadsMoreThanThirtyFiles()
        Dim dir = Path.Combine(Path.GetTempPath(), "gbr" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim files = Enumerable.Range(1, 32).Select(Function(i) Path.Combine(dir, "L" & i.ToString("00") & ".GBR")).ToArray()
        For Each f In files
            File.Copy(DataFile("gerber/BOTTOM.GBL"), f)
        Next
        GerberInput(files)
        Assert.Equal(String.Join("|", Enumerable.Range(1, 32).Select(Function(i) i & ":L1 A0 F0")), Records())
    End Sub

    ' A path in the board folder, with the platform's separators as a dialog takes it.
    Private Shared Function PathUtility_PCB(ByVal name As String) As String
        Return Path.Combine(Common.PathUtility.PUB_PATH, "PCB", name)
    End Function

    Private Shared Function Same(ByVal p As String) As String
        Return p.Replace("\", "/")
    End Function

    ''' <summary>
    ''' The data check a save runs first gives a line whose aperture code is above 9999 the board's
    ''' first code, in the line's own record.
    ''' </summary>
    <Fact>
    Public Sub DataCheckBeforeASaveGivesALineAboveCode9999TheFirstCode()
        CadMainTests.OpenBoard()
        Dim board = DataSet.ActiveBoardFile
        Dim sp = CInt(board.Tfix.GetAt(1).SP)
        board.Tfdt.SetDCD(sp, 10000)
        Assert.True(CHECK_PCB_MODULE.Check_Pcb(0))
        Assert.Equal(10S, board.Tfdt.GetAt(sp).DCD)
    End Sub

    <Fact>
    Public Sub BoardSavedIntoTheBoardFolderOpensAgain()
        GerberInput()
        Dim name = "IN" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' Save (a1(151)) writes the board into its own folder under the board folder.
        Answers.Enqueue(PathUtility_PCB(name & ".PCB"))
        Main.a1_Click(Main.a1(151), EventArgs.Empty)
        Assert.True(File.Exists(Path.Combine(PathUtility_PCB(name), name & ".PCB")))
        ' Open (a1(150)) lists the boards, the board's .pid in lower case as an archive leaves it; a
        ' click on the board's row (through the list's item area, as the mouse's) asks, and opens it.
        File.Move(Path.Combine(PathUtility_PCB(name), name & ".PID"), Path.Combine(PathUtility_PCB(name), name & ".pid"))
        Dim failure As Exception = Nothing
        OnForm("MOJI") = Sub(f)
                             Dim lv = CType(f, MOJI).LV1
                             Dim item = lv.Items.Cast(Of ListViewItem).First(Function(x) x.Text = name)
                             Dim c = New Drawing.Point(item.Bounds.X + 5, item.Bounds.Y + item.Bounds.Height \ 2)
                             Dim area = CType(Field(lv, "item_control"), Control)
                             Cursor.Position = lv.PointToScreen(c)
                             Try
                                 For Each e In {"OnMouseDown", "OnMouseUp"}
                                     area.GetType().GetMethod(e, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(area, New Object() {New MouseEventArgs(MouseButtons.Left, 1, c.X - area.Left, c.Y - area.Top, 0)})
                                 Next
                             Catch ex As TargetInvocationException
                                 failure = ex.InnerException
                             End Try
                         End Sub
        Main.a1_Click(Main.a1(150), EventArgs.Empty)
        Pump(Function() FileLyoutModule.B_FILE_NAME.EndsWith(name & ".PCB") AndAlso FileLyoutModule.MENU_code = 999)
        ' The list ends its mouse-down on a live form (a real click raises this in the message loop).
        Assert.Null(failure)
        ' The list joins the board folder's trailing separator and another.
        Assert.Equal(Same(Path.Combine(PathUtility_PCB(name), name & ".PCB")), Path.GetFullPath(Same(FileLyoutModule.B_FILE_NAME)))
        Assert.Equal(Board, Records())
        ' The view groups Gerber input made (one for each file) are read back with the board.
        Assert.Equal({"TOP", "BOTTOM"}, Main.lstViewLay.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub DamagedLayerListFileGivesTheDefaultLayerLists()
        GerberInput()
        ' A layer-list side file (.LLL) that cannot be read: the lists are made again, one for each
        ' view group, as when the file is missing.
        File.WriteAllBytes(Common.FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "LLL"), {1, 2, 3, 4})
        DD_Data_MODULE.LDL_Load(FileLyoutModule.B_FILE_NAME)
        Assert.Equal({"TOP", "BOTTOM"}, Main.cmb_ldllist.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub BoardMacrosSavedAndOpenedAgainKeepTheirValues()
        Dim dir = Path.Combine(Path.GetTempPath(), "cap_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim name = Path.Combine(dir, "CAP.PCB")
        ' One macro of three values, added to the cleared tables as ODB++ input adds it.
        CAP_INI()
        ReDim DD_Data_MODULE.CAPTable(1)
        DD_Data_MODULE.CAPTable(0).NameNo = 1 : DD_Data_MODULE.CAPTable(1).NameNo = 1
        DD_Data_MODULE.CAPMacroMax = 3
        DD_Data_MODULE.CAPMacro = New Single() {1.5F, 2.5F, 3.5F, 0}
        DD_Data_MODULE.CAPMacroCnt = 3
        ' Board save writes the side files, and board open reads them back.
        Cap_Save(name)
        Cap_Load(name)
        Assert.Equal(3L, DD_Data_MODULE.CAPMacroCnt)
        Assert.Equal({1.5F, 2.5F, 3.5F}, DD_Data_MODULE.CAPMacro.Take(3))
        ' A board opened next without side files has no macros.
        Cap_Load(Path.Combine(dir, "NONE.PCB"))
        Assert.Equal(0L, DD_Data_MODULE.CAPMacroCnt)
        ' The macros removed and the board saved again: it opens with none.
        CAP_INI()
        Cap_Save(name)
        Cap_Load(name)
        Assert.Equal(0.0F, DD_Data_MODULE.CAPTable(0).NameNo)
    End Sub

    <Fact>
    Public Sub BoardSavedAsCompressedArchiveOpensAgain()
        GerberInput()
        Dim name = "IN" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim archive = Path.Combine(Common.PathUtility.PUB_PATH, "COMP", name & ".VIEW")
        Common.FileUtility.CreateDirectory(Common.PathUtility.COMP_DIR)
        ' Compressed save (a1(10)) packs the board through 7z; its timer renames the archive.
        Answers.Enqueue(archive)
        Main.a1_Click(Main.a1(10), EventArgs.Empty)
        Pump(Function() File.Exists(archive))
        Assert.True(File.Exists(archive))
        ' Compressed open (a1(1)) unpacks it into the board folder and opens it.
        Answers.Enqueue(archive)
        Main.a1_Click(Main.a1(1), EventArgs.Empty)
        Pump(Function() FileLyoutModule.B_FILE_NAME.EndsWith(name & ".PCB") AndAlso FileLyoutModule.MENU_code = 999)
        Assert.EndsWith(name & ".PCB", FileLyoutModule.B_FILE_NAME)
        Assert.Equal(Board, Records())
    End Sub

    <Fact>
    Public Sub OdbInputReadsTheTreeIntoANewBoard()
        ' The job lower-cases the paths of the step's layers, so the tree is read from a
        ' lower-case folder.
        Dim tree = Path.Combine(Path.GetTempPath(), "odb" & Guid.NewGuid().ToString("N"), "testbrd")
        CopyOdbTree(tree)
        OdbInput(tree)
        Assert.Equal(Same(Path.Combine(PathUtility_PCB("testbrd"), "testbrd.PCB")), Same(FileLyoutModule.B_FILE_NAME))
        Assert.Equal("1:L2 A0 F2|2:L1 A0 F0", Records())
    End Sub

    ''' <summary>
    ''' ODB++ input of a pad whose symbol is a half plate with rounded corners (rhplate, 2 by 1 mm,
    ''' radius 0.1 mm): the outline of its macro has as many points as its count says.
    ''' </summary>
    <Fact>
    Public Sub OdbInputCountsTheOutlinePointsOfARoundedHalfPlate()
        Dim tree = Path.Combine(Path.GetTempPath(), "odb" & Guid.NewGuid().ToString("N"), "testbrd")
        CopyOdbTree(tree)
        Dim features = Path.Combine(tree, "steps", "1", "layers", "top", "features")
        File.WriteAllText(features, File.ReadAllText(features).Replace("$1 rect1500x1000", "$1 rect1500x1000" & vbLf & "$2 rhplate2000x1000x300x100") & "P 5 5 2 P 0 0" & vbLf)
        OdbInput(tree)
        Dim k = Enumerable.Range(0, DD_Data_MODULE.CAPMSetCnt).Last(Function(i) DD_Data_MODULE.CAPMSet(0, i) = "rhplate2000x1000x300x100")
        ' 4, exposure, point count n, then n + 1 points (the first repeated to close) and the rotation
        Dim v = DD_Data_MODULE.CAPMSet(1, k).Split("*"c)(0).Split(","c)
        Assert.Equal("4", v(0))
        Assert.Equal(3 + 2 * (CInt(v(2)) + 1) + 1, v.Length)
    End Sub

    ''' <summary>The test board's ODB++ tree copied to the folder given.</summary>
    Private Shared Sub CopyOdbTree(ByVal tree As String)
        For Each f In Directory.GetFiles(DataFile("odb/testbrd"), "*", SearchOption.AllDirectories)
            Dim dest = tree & f.Substring(DataFile("odb/testbrd").Length)
            Directory.CreateDirectory(Path.GetDirectoryName(dest))
            File.Copy(f, dest)
        Next
    End Sub

    ''' <summary>ODB++ output (Output menu) of the loaded board into a new folder, after the dialog
    ''' steps given; gives the tree written.</summary>
    Private Shared Function OdbOutput(Optional ByVal steps As Action(Of ODBOut) = Nothing) As String
        Dim outDir = Path.Combine(Path.GetTempPath(), "odbout" & Guid.NewGuid().ToString("N"))
        Dim product As String = Nothing
        OnForm("ODBOut") = Sub(f)
                               Dim o = CType(f, ODBOut)
                               If steps IsNot Nothing Then steps(o)
                               product = o.PdctName.Text
                               o.OutFld.Text = outDir
                               o.ExecBtn.PerformClick()
                               o.Close()
                           End Sub
        Main.OutputMenu_Click(New ToolStripMenuItem("ODB++"), EventArgs.Empty)
        Return Path.Combine(outDir, product)
    End Function

    ''' <summary>
    ''' ODB++ input (Input menu) of the tree: Check reads it and makes the board named after it, the
    ''' first step is chosen, and Read converts the layers.
    ''' </summary>
    Private Shared Sub OdbInput(ByVal tree As String)
        Dim board = PathUtility_PCB(Path.GetFileName(tree))
        If Directory.Exists(board) Then Directory.Delete(board, True)
        Main.Show()
        Application.DoEvents()
        OnForm("ODBIn") = Sub(f)
                              Dim o = CType(f, ODBIn)
                              o.InFld.Text = tree
                              o.ChkBtn.PerformClick()
                              o.StepCmb.SelectedIndex = 1
                              o.ExecBtn.PerformClick()
                              ' The dialog is closed as a user closes it after the read.
                              If Not o.IsDisposed AndAlso o.Visible Then o.Close()
                          End Sub
        Main.InputMenu_Click(New ToolStripMenuItem("ODB++"), EventArgs.Empty)
    End Sub

    ''' <summary>ODB++ output (Output menu) writes the loaded board (a line on each copper layer) as a
    ''' tree, and ODB++ input reads the tree back into a new board with the same records.</summary>
    <Fact>
    Public Sub OdbOutputWritesATreeThatOdbInputReadsBack()
        ' The boards of the earlier tests are closed (a1(89)), so only the loaded one has a tab.
        Main.a1_Click(Main.a1(89), EventArgs.Empty)
        CadMainTests.OpenBoard()
        ' The physical layer one past the copper layers is the board outline, as in a board the
        ' program writes (the Gerber scratch board's table).
        DataSet.ActiveBoardFile().PLayer.Add(New Common.P_TBL_MODULE.P_TBL With {.PNo = 3, .P_ZOK = 0})
        Dim tree = OdbOutput()
        Assert.True(File.Exists(Path.Combine(tree, "matrix", "matrix")))
        OdbInput(tree)
        Dim product = Path.GetFileName(tree)
        Assert.Equal(Same(Path.Combine(PathUtility_PCB(product), product & ".PCB")), Same(FileLyoutModule.B_FILE_NAME))
        Assert.Equal("1:L1 A0 F0|2:L1 A0 F0", Records())
    End Sub

    ''' <summary>A pad turned by 30 degrees is read as a macro aperture (a centre-line rectangle), and
    ''' ODB++ output writes that macro as a symbol of its own holding the rectangle as an island.</summary>
    <Fact>
    Public Sub OdbOutputWritesTheSymbolOfATurnedPad()
        Dim tree = Path.Combine(Path.GetTempPath(), "odb" & Guid.NewGuid().ToString("N"), "turnbrd")
        CopyOdbTree(tree)
        ' The rectangle symbol $1 flashed with orientation code 8 and a free angle of 30.
        File.AppendAllText(Path.Combine(tree, "steps", "1", "layers", "top", "features"), "P 5 5 1 P 0 8 30" & vbLf)
        OdbInput(tree)
        Dim symbols = Path.Combine(OdbOutput(), "symbols")
        Assert.True(Directory.Exists(symbols))
        Dim macro = Directory.GetDirectories(symbols, "c_*").Single()
        Dim outline = File.ReadAllLines(Path.Combine(macro, "features")).Where(Function(l) l.StartsWith("OB ")).ToList()
        Assert.Single(outline)
        Assert.EndsWith(" I", outline(0))
    End Sub

    ''' <summary>
    ''' ODB++ output of part R100 (at 20, 30) whose pin 1 is a pad at (1, 0) on the top copper and
    ''' one at the same offset on a top resist layer, given the signal type in the dialog: under
    ''' $NONE$ the copper pad's pin lists the resist pad's FID line before its own.
    ''' </summary>
    <Fact>
    Public Sub OdbOutputListsTheSamePlacePadOfAPinOnAnotherLayer()
        CadInfoTests.OpenBoardWithParts()
        Dim board = DataSet.ActiveBoardFile()
        ' the outline's physical layer past the copper ones, and layer 3 as top resist (row 1 of the dialog)
        board.PLayer.Add(New Common.P_TBL_MODULE.P_TBL With {.PNo = 3, .P_ZOK = 0})
        board.Pcnv.Add(New Common.PC_TBL With {.PNo = 1, .LNO = 3, .L_ZOK = 4})
        Dim sp = board.Bfdt.Count()
        board.Bfdt.ReDimDatas(True, sp + 2)
        For Each layer As Short In {1S, 3S}
            Dim pad As New Common.TFDATA_MODULE.TFDATA
            pad.Initialize()
            pad.flg = 1 : pad.typ = 2 : pad.L = layer : pad.DCD = 10 : pad.R(0) = 1
            board.Bfdt.SetAt(sp + layer \ 3, pad)
        Next
        Dim bf = board.Bfix.GetAt(1)
        bf.SP(0) = sp : bf.EP(0) = sp + 2 : bf.TNO = 2
        board.Bfix.SetAt(1, bf)
        ' The engine's stand-in leaves the field buffer as it is: every pin reads as number 1 of part 1.
        DD_Data_MODULE.WW1(0).L(0) = 1 : DD_Data_MODULE.WW1(0).L(1) = 1
        Dim tree As String
        Try
            tree = OdbOutput(Sub(o)
                                 CadMainTests.Raise(o.Layer_Name_1, "OnDoubleClick", EventArgs.Empty)
                                 o.LayerAttrCmb.SelectedIndex = 0
                                 o.LayerOK.PerformClick()
                             End Sub)
        Finally
            DD_Data_MODULE.WW1(0).Initialize()
        End Try
        Dim eda = File.ReadAllLines(Directory.GetFiles(tree, "data", SearchOption.AllDirectories).Single(Function(f) f.Contains("eda"))).ToList()
        ' the pin of part 0, the resist pad's FID (resist layer 1, feature 0), then the copper pad's
        Dim pin = eda.IndexOf("NET $NONE$") + 1
        Assert.Equal({"SNT TOP T 0 0", "FID C 1 0", "SNT TRC", "FID C 0 1"}, eda.GetRange(pin, 4))
    End Sub

    ''' <summary>In the ODB++ output dialog the first of the board's two layers is deleted and a layer
    ''' is added with source 1: the remaining layer keeps its own source list (2).</summary>
    <Fact>
    Public Sub OdbOutputLayerAddedAfterADeleteLeavesTheOtherLayersSources()
        CadMainTests.OpenBoard()
        Dim sources As String() = Nothing
        OnForm("ODBOut") = Sub(f)
                               Dim o = CType(f, ODBOut)
                               CadMainTests.Raise(o.Layer_Name_0, "OnClick", EventArgs.Empty)
                               o.DelBtn.PerformClick()
                               CadMainTests.Raise(o.AddBtn, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                               o.LayerName.Text = "added"
                               o.LayerAttrCmb.SelectedIndex = 0
                               o.AddSouBtn.PerformClick()
                               o.SouNameCmb.SelectedIndex = 0
                               o.LayerOK.PerformClick()
                               sources = {o.Layer_No_0.Text, o.Layer_No_1.Text}
                               o.Close()
                           End Sub
        Main.OutputMenu_Click(New ToolStripMenuItem("ODB++"), EventArgs.Empty)
        Assert.Equal({"2", "1"}, sources)
    End Sub

    ''' <summary>The spec coordinate of the ODB++ output dialog typed key by key: each partial text
    ''' ("1", "12 ,", "12 , -" ...) stays in the box as typed.</summary>
    <Fact>
    Public Sub OdbOutputSpecCoordinateTypedKeyByKeyStaysAsTyped()
        CadMainTests.OpenBoard()
        Dim typed = {"1", "12", "12 ,", "12 , -", "12 , -3"}
        Dim shown As New List(Of String)
        OnForm("ODBOut") = Sub(f)
                               Dim o = CType(f, ODBOut)
                               o.SpCoord.Focus()
                               For Each t In typed
                                   o.SpCoord.Text = t
                                   shown.Add(o.SpCoord.Text)
                               Next
                               o.Close()
                           End Sub
        Main.OutputMenu_Click(New ToolStripMenuItem("ODB++"), EventArgs.Empty)
        Assert.Equal(typed, shown)
    End Sub

    ''' <summary>
    ''' The parts-list input (Aux menu, a5(28)) on a board with parts reads a list chosen in the NET
    ''' folder under its own mixed-case name: the format is detected and the list parsed, which the error
    ''' log names the file in. (The references come from the engine, whose stand-in gives none, so no
    ''' part matches here.)
    ''' </summary>
    <Fact>
    Public Sub PartsListInputReadsTheChosenList()
        CadInfoTests.OpenBoardWithParts()
        Dim list = Common.PathUtility.NET_DIR & "Parts_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".asc"
        File.WriteAllText(list, "*PADS2000*" & vbCrLf & "*PART*" & vbCrLf & "R100 RES-1K" & vbCrLf & "*NET*" & vbCrLf)
        Dim log = Common.PathUtility.TEMP_DIR & "ERROR2.Txt"
        File.Delete(log)
        Main.a5_Click(Main.a5(28), EventArgs.Empty)
        Dim f = cad_main有償版.My.MyProject.Forms.BuhinH_IN
        Answers.Enqueue(list)
        CadMainTests.Raise(f.LbFile3, "OnClick", EventArgs.Empty)
        f._Cmd8_0.PerformClick()
        f.Close()
        File.Delete(list)
        Assert.Contains(list, File.ReadAllText(log))
    End Sub

    ''' <summary>
    ''' An MDF list (chosen by hand) names the part of every component header, not of the first
    ''' alone; its parts are matched by the board's part names.
    ''' </summary>
    <Fact>
    Public Sub PartsListInputNamesEveryComponentOfAnMdfList()
        CadInfoTests.OpenBoardWithParts()
        Dim list = Common.PathUtility.NET_DIR & "Parts_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdf"
        File.WriteAllText(list, "$MDF" & vbCrLf & "CMP_HEADR R100: 1" & vbCrLf & "CMP_ATTRIBUTE ""RES-1K"" 0" & vbCrLf &
                          "CMP_HEADR C220: 1" & vbCrLf & "CMP_ATTRIBUTE ""CAP-1U"" 0" & vbCrLf)
        Main.a5_Click(Main.a5(28), EventArgs.Empty)
        Dim f = cad_main有償版.My.MyProject.Forms.BuhinH_IN
        f._Opt3_19.Checked = True
        Answers.Enqueue(list)
        CadMainTests.Raise(f.LbFile3, "OnClick", EventArgs.Empty)
        f._Cmd8_0.PerformClick()
        Dim parts = Viewer_Datas.PKAIRO_T.Skip(1).ToDictionary(Function(p) p.prt, Function(p) p.KAIRO)
        f.Close()
        File.Delete(list)
        Assert.Equal("RES-1K", parts("R100"))
        Assert.Equal("CAP-1U", parts("C220"))
    End Sub

    ''' <summary>
    ''' The conversion input copies an LF-only data file with CR LF ends whole: its last part past
    ''' the last 4096 characters read and its unended last line, and a file shorter than the 256
    ''' characters it first looks at.
    ''' </summary>
    <Theory>
    <InlineData(5000)>
    <InlineData(100)>
    Public Sub ConversionCopiesAnLfDataFileWhole(ByVal size As Integer)
        Dim data = Path.Combine(Path.GetTempPath(), "cr" & Guid.NewGuid().ToString("N") & ".bsf")
        Dim text = String.Join(vbLf, Enumerable.Range(1, size \ 10).Select(Function(i) "row " & i.ToString("00000")))
        File.WriteAllText(data, text)
        Using f As New frmCR()
            Assert.Equal(text.Replace(vbLf, vbCrLf), File.ReadAllText(f.CheckTerminator(data)))
        End Using
        File.Delete(data)
    End Sub

    ''' <summary>
    ''' Without the protect key the paid inputs stay out of the viewer: their menu items are hidden
    ''' (NC, design file, mount, DXF) and their commands stop at the key check (NC, design file).
    ''' </summary>
    <Fact>
    Public Sub PaidInputsStayBehindTheKeyCheck()
        Main.Show()
        Application.DoEvents()
        For Each ix In New Short() {40, 50, 67, 70}
            Assert.False(Main.a1(ix).Available, "a1(" & ix & ")")
        Next
        Main.a1_Click(Main.a1(40), EventArgs.Empty)
        Main.a1_Click(Main.a1(50), EventArgs.Empty)
        Application.DoEvents()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Visible AndAlso (TypeOf f Is NCIN OrElse TypeOf f Is frmCR))
    End Sub

    <Fact>
    Public Sub DxfDimensionBlockKeepsItsInsertBesideItsLine()
        ' The block section of a DXF file read pair by pair, as the file reader hands it on: a
        ' dimension block ("*D", read when the saved setting keeps them) with base point (5, 5),
        ' a line from (3, 4) and an insert of block A at (3, 4).
        Using dxf As New frmDXF
            Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
            Dim t = GetType(frmDXF)
            t.GetField("PID", flags).SetValue(dxf, 1)
            t.GetField("SecId", flags).SetValue(dxf, 3)
            t.GetMethod("BlockInit", flags).Invoke(dxf, Nothing)
            Dim buff = CType(t.GetField("Buff", flags).GetValue(dxf), String())
            ' Then a plain block B with the same base point and a text at (8, 9).
            Dim pairs = "0|BLOCK|2|*D1|70|1|10|5|20|5|0|LINE|8|0|10|3|20|4|11|13|21|4|0|INSERT|2|A|10|3|20|4|0|ENDBLK|0|BLOCK|2|B|70|0|10|5|20|5|0|TEXT|8|0|10|8|20|9|40|2|1|AB|0|ENDBLK".Split("|"c)
            For i = 0 To pairs.Length - 1 Step 2
                buff(0) = pairs(i) : buff(1) = pairs(i + 1)
                t.GetMethod("BlockRead", flags).Invoke(dxf, Nothing)
            Next
            ' Row 0 is the line and row 1 the insert; both keep the drawing's coordinates.
            Dim data = CType(t.GetField("SunData", flags).GetValue(dxf), Single(,))
            Assert.Equal({3.0F, 4.0F}, {data(1, 0), data(2, 0)})
            Assert.Equal({3.0F, 4.0F}, {data(2, 1), data(3, 1)})
            ' Row 2 is B's text, placed from B's base point like the rest of B.
            Assert.Equal({3.0F, 4.0F}, {data(1, 2), data(2, 2)})
        End Using
    End Sub

    ''' <summary>The Gerber board saved into a folder of its own outside the board folder; the
    ''' Gerber board is then read again, so another board is open.</summary>
    Private Shared Function BoardElsewhere(ByVal ext As String) As String
        GerberInput()
        Dim name = "EL" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim dir = Path.Combine(Path.GetTempPath(), "brd" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' Save (a1(151)) writes dir\NAME\NAME.PCB; compressed save (a1(10)) packs dir\NAME.VIEW.
        Answers.Enqueue(Path.Combine(dir, name & "." & ext))
        Main.a1_Click(Main.a1(If(ext = "PCB", 151S, 10S)), EventArgs.Empty)
        Pump(Function() ext = "PCB" OrElse File.Exists(Path.Combine(dir, name & ".VIEW")))
        GerberInput()
        Return Path.Combine(dir, If(ext = "PCB", Path.Combine(name, name & ".PCB"), name & ".VIEW"))
    End Function

    <Fact>
    Public Sub BoardBrowsedFromTheBoardListOpensOverTheOpenBoard()
        Dim chosen = BoardElsewhere("PCB")
        ' The board list's browse button (Cmd1) opens a chosen board; the open one is closed first.
        Answers.Enqueue(chosen)
        OnForm("MOJI") = Sub(f) CType(f, MOJI).Cmd1.PerformClick()
        Main.a1_Click(Main.a1(150), EventArgs.Empty)
        Pump(Function() Same(FileLyoutModule.B_FILE_NAME) = Same(chosen) AndAlso FileLyoutModule.MENU_code = 999)
        Assert.Equal(Same(chosen), Same(FileLyoutModule.B_FILE_NAME))
        Assert.Equal(Board, Records())
    End Sub

    <Fact>
    Public Sub ViewerStartedWithAnArchivePathOpensIt()
        Dim archive = BoardElsewhere("VIEW")
        Dim name = Path.GetFileNameWithoutExtension(archive)
        ' A second viewer started with the archive's full path unpacks it into the board folder.
        Dim viewer = Process.Start(New ProcessStartInfo("mono", """" & GetType(MIRACLE_1).Assembly.Location & """ """ & archive & """") With {.UseShellExecute = False})
        Pump(Function() File.Exists(Path.Combine(PathUtility_PCB(name), name & ".PCB")), 60)
        viewer.Kill()
        Assert.True(File.Exists(Path.Combine(PathUtility_PCB(name), name & ".PCB")))
    End Sub

    <Fact>
    Public Sub ComparisonWithNoBoardOpenLoadsBothArchives()
        Dim archives = {BoardElsewhere("VIEW"), BoardElsewhere("VIEW")}
        ' Aux > comparison with no board open (a1(89) closes it) asks for both boards; data 1 leaves
        ' POST before data 2 is unpacked there.
        Main.a1_Click(Main.a1(89), EventArgs.Empty)
        Answers.Enqueue(archives(0)) : Answers.Enqueue(archives(1))
        Dim f = cad_main有償版.My.MyProject.Forms.frmCmp
        Main._a5_comp.PerformClick()
        f.selPcb.PerformClick()
        f.cmdExe.PerformClick()
        Assert.Equal(archives.Select(Function(a) Path.GetFileNameWithoutExtension(a) & ".PCB").Concat({"DUMMY.PCB"}),
                     Main.OpenFileTab.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        ' Each board's tab shows its records, then the dummy board's tab is shown again.
        For i = 0 To 1
            Main.OpenFileTab.SelectTab(i)
            Assert.Equal(Board, Records())
        Next
        Main.OpenFileTab.SelectTab(2)
        f.Close()
        Pump(Function() Not f.Visible)
    End Sub

    ''' <summary>ODB++ input of the rectangle symbol flashed at 30 degrees, first as it is (code 8) and
    ''' then mirrored (code 9): the mirrored pad gets a mirrored macro of its own.</summary>
    <Fact>
    Public Sub OdbInputGivesAMirroredPadItsOwnMacro()
        Dim tree = Path.Combine(Path.GetTempPath(), "odb" & Guid.NewGuid().ToString("N"), "testbrd")
        CopyOdbTree(tree)
        File.AppendAllText(Path.Combine(tree, "steps", "1", "layers", "top", "features"), "P 5 5 1 P 0 8 30" & vbLf & "P 6 6 1 P 0 9 30" & vbLf)
        OdbInput(tree)
        Dim names = Enumerable.Range(0, DD_Data_MODULE.CAPMSetCnt).Select(Function(i) DD_Data_MODULE.CAPMSet(0, i)).ToList()
        Assert.Equal({"Rect1.5X1A330", "Rect1.5X1MA330"}, names.Where(Function(n) n.StartsWith("Rect")))
    End Sub

    ''' <summary>The ODB++ output dialog opened on a board whose top layer has five rows (two silk
    ''' entries beside signal, resist and paste) lists them paste, silk, silk, resist, signal.</summary>
    <Fact>
    Public Sub OdbOutputOrdersFiveTopLayerRows()
        CadMainTests.OpenBoard()
        Dim board = DataSet.ActiveBoardFile()
        For Each kind As Short In {3S, 4S, 5S, 3S}
            board.Pcnv.Add(New Common.PC_TBL With {.PNo = 1, .LNO = 1, .L_ZOK = kind})
        Next
        Dim names As String() = Nothing
        OnForm("ODBOut") = Sub(f)
                               Dim o = CType(f, ODBOut)
                               names = {o.Layer_Name_0.Text, o.Layer_Name_1.Text, o.Layer_Name_2.Text, o.Layer_Name_3.Text, o.Layer_Name_4.Text}
                               o.Close()
                           End Sub
        Main.OutputMenu_Click(New ToolStripMenuItem("ODB++"), EventArgs.Empty)
        Assert.Equal({"paste_top", "silk_screen_top", "silk_screen_top", "resist_top", "pattern_top"}, names)
    End Sub

    ''' <summary>The conversion's Error button opens the error file that CheckLog found in the temp folder.</summary>
    <Fact>
    Public Sub ConversionErrorButtonOpensTheErrorFileOfTheTempFolder()
        Dim name = "CR" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim err = Common.PathUtility.TEMP_DIR & name & ".err"
        File.WriteAllText(err, "E1")
        Dim since = Date.Now, flags = BindingFlags.Instance Or BindingFlags.NonPublic
        Using f As New frmCR()
            GetType(frmCR).GetMethod("CutCRPath", flags).Invoke(f, {"D\" & name & ".bsf"})
            Assert.True(f.cmdErr.Enabled)
            GetType(frmCR).GetMethod("cmdErr_Click", flags).Invoke(f, New Object() {f.cmdErr, EventArgs.Empty})
        End Using
        Dim opened = Function() Process.GetProcesses().Any(Function(p)
                                                               Try
                                                                   Return File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(err)
                                                               Catch ex As IOException
                                                                   Return False
                                                               End Try
                                                           End Function)
        Pump(opened, 10)
        Dim found = opened()
        CadPatternTests.CloseViewer(err, since)
        File.Delete(err)
        Assert.True(found)
    End Sub
End Class
