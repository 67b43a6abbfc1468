Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain's information and search jobs as the main window's menus open them, on the test
''' board (CadMainTests.OpenBoard) with two placed parts and their nets added as the program keeps
''' them: board report, net list, placed-part and part-name search, used-parts list (CSV, print),
''' net search, net view, version and manual. Message boxes are answered by CadDrcTests.Answering
''' and noted here; a save dialog is given SaveAs.
''' </summary>
Public Class CadInfoTests
    Private Shared ReadOnly Messages As New List(Of String)
    Private Shared ReadOnly Seen As New HashSet(Of Form)
    Private Shared SaveAs As String = ""

    Private Shared ReadOnly Property Forms() As cad_main有償版.My.MyProject.MyForms
        Get
            Return cad_main有償版.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>The dialog answerer, noting each message box's text before it answers it, and a timer for the save dialog.</summary>
    Private Shared Function Answering() As IDisposable
        Messages.Clear()
        Dim note As New Timer With {.Interval = 50}
        AddHandler note.Tick, Sub()
                                  For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                      If f.GetType().Name = "DialogForm" AndAlso SaveAs <> "" Then
                                          f.Controls.OfType(Of ComboBox).Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = SaveAs
                                          SaveAs = ""
                                          f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                      End If
                                  Next
                              End Sub
        note.Start()
        Dim answer = CadDrcTests.Answering(Sub(f)
                                               If Seen.Add(f) Then Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                                           End Sub)
        Return New CompositeTimers(answer, note)
    End Function

    Private Class CompositeTimers
        Implements IDisposable
        Private ReadOnly _timers() As Timer
        Public Sub New(ByVal ParamArray timers() As Timer)
            _timers = timers
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each t In _timers
                t.Stop() : t.Dispose()
            Next
        End Sub
    End Class

    Private Shared Function Str(ByVal id As Integer) As String
        Return UpgradeUtility.ResourcesGetString(id)
    End Function

    ''' <summary>
    ''' The test board with parts R100 at (20, 30) and C220 at (60, 40) placed on the top (layer
    ''' 270: a typ 17 record whose R(7) names its part record), and nets SIGA and GND on their pin 1.
    ''' </summary>
    Friend Shared Sub OpenBoardWithParts()
        CadMainTests.OpenBoard()
        Dim board = DataSet.ActiveBoardFile
        Dim names() As String = {"R100", "C220"}
        board.Bfix.ReDimDatas(True, names.Length + 1)
        ' the top part layer in use (the program's own call; a no-op where the board has it)
        board.TFDT_SOU_set(270S)
        For i = 1 To names.Length
            Dim bf As New BFIndex_MODULE.BFIndex
            bf.Initialize()
            bf.flg = 1 : bf.B_NM_String = names(i - 1)
            bf.x1(0) = -2 : bf.y1(0) = -1 : bf.x2(0) = 2 : bf.y2(0) = 1
            board.Bfix.SetAt(i, bf)
            Dim rec As New TFDATA_MODULE.TFDATA
            rec.Initialize()
            rec.flg = 1 : rec.IID = 11 : rec.typ = 17 : rec.L = 270
            rec.R(0) = 20 + 40 * (i - 1) : rec.R(1) = 30 + 10 * (i - 1) : rec.R(7) = i
            Dim sp As Integer = CInt(board.Tfix.GetAt(270).EP)
            board.Tfdt.SetAt(sp, rec)
            board.Tfix.SetEP(270, sp + 1)
            Dim n As New NETPARA_MODULE.NETPARA
            n.Initialize()
            n.flg = 1 : n.SIG_String = If(i = 1, "SIGA", "GND") : n.ref_String = names(i - 1) : n.TAN_String = "1"
            n.X = rec.R(0) : n.Y = rec.R(1)
            board.Nets.Add(n)
        Next
        ' the next free part record
        board.Bfix.SetSP(0, 0, names.Length + 1)
    End Sub

    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        CadMainTests.Raise(c, "OnKeyDown", New KeyEventArgs(k))
        CadMainTests.Raise(c, "OnKeyUp", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub BoardReportWritesTheTickedSections()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(30).PerformClick()
            Dim f = Forms.Breport
            Assert.True(f.Visible)
            Dim report = PathUtility.TEMP_DIR & "Work.txt"
            Dim boxes = {f._Check1_0, f._Check1_1, f._Check1_2, f._Check1_3, f._Check1_4}
            ' nothing ticked: no report
            For Each box As CheckBox In boxes : box.Checked = False : Next
            IO.File.Delete(report)
            f._Cmd1_0.PerformClick()
            Assert.False(IO.File.Exists(report))
            For Each box As CheckBox In boxes : box.Checked = True : Next
            Dim since = Date.Now
            f._Cmd1_0.PerformClick()
            CadPatternTests.CloseViewer(report, since)
            Dim text = IO.File.ReadAllText(report)
            ' the part counts (two on the top), and the parts with their names
            Assert.Contains(vbTab & Str(87) & "   2", text)
            Assert.Contains(Str(783), text)
            Assert.Contains("R100", text)
            Assert.Contains("C220", text)
            f._Cmd1_1.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub NetListWritesEachSignalsPins()
        Using Answering()
            Dim list = PathUtility.TEMP_DIR & "Netlist.txt"
            ' a board without nets: nothing to list
            CadMainTests.OpenBoard()
            IO.File.Delete(list)
            CadMainTests.Main.a3(10).PerformClick()
            Assert.False(IO.File.Exists(list))
            OpenBoardWithParts()
            Dim since = Date.Now
            CadMainTests.Main.a3(10).PerformClick()
            CadPatternTests.CloseViewer(list, since)
            Dim lines = IO.File.ReadAllLines(list)
            Assert.Contains("VIEW】", lines(0))
            Assert.Equal({"GND  C220(1) ;", "SIGA R100(1) ;"}, lines.Skip(2).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PlacedPartSearchCentresTheViewOnThePart()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(20).PerformClick()
            Dim f = Forms.frmRef
            Assert.True(f.Visible)
            ' a reference no part has (X and the wildcard): not found
            f.txtRef.Text = "X*"
            Key(f.txtRef, Keys.Enter)
            CadDrcTests.WaitFor(Function() Messages.Count > 0)
            Assert.Equal({Str(4751)}, Messages)
            ' the list of placed parts, and the second one chosen
            CadMainTests.Raise(f.txtRef, "OnClick", EventArgs.Empty)
            Assert.True(f.lvwRef.Visible)
            Assert.Equal(2, f.lvwRef.Items.Count)
            Dim item = f.lvwRef.Items.Cast(Of ListViewItem).First(Function(i) CInt(BoadFileModule.TF_DT(CInt(i.ImageKey.Substring(1))).R(7)) = 2)
            ' zoomed in, as the search halves the scale before it centres the view on the part
            For z = 1 To 3 : CadMainTests.Main.a2(0).PerformClick() : Next
            item.Selected = True
            Application.DoEvents()
            Assert.Equal(60, FileLyoutModule.ViewPoint.X, 3)
            Assert.Equal(40, FileLyoutModule.ViewPoint.Y, 3)
            f.cmdClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub PartNameSearchZoomsOnTheNamedPart()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(21).PerformClick()
            Dim f = Forms.frmRef
            Assert.True(f.Visible)
            ' a name no part starts with: the key is refused
            f.txtRef.Text = "Q"
            Key(f.txtRef, Keys.Q)
            Assert.Equal("", f.txtRef.Text)
            Dim bai = FileLyoutModule.BAI
            f.txtRef.Text = "C220"
            Key(f.txtRef, Keys.D0)
            Key(f.txtRef, Keys.Enter)
            Assert.Equal(60, FileLyoutModule.ViewPoint.X, 3)
            Assert.Equal(40, FileLyoutModule.ViewPoint.Y, 3)
            Assert.True(FileLyoutModule.BAI > bai)
            f.cmdClose.PerformClick()
        End Using
    End Sub

    ''' <summary>A part name ending in * matches any tail, letters too: C* and Enter find the part CN1.</summary>
    <Fact>
    Public Sub PartNameSearchWithAsteriskTakesAnyTail()
        Using Answering()
            OpenBoardWithParts()
            Dim bf = DataSet.ActiveBoardFile.Bfix.GetAt(2)
            bf.B_NM_String = "CN1"
            DataSet.ActiveBoardFile.Bfix.SetAt(2, bf)
            CadMainTests.Main.a3(21).PerformClick()
            Dim f = Forms.frmRef
            f.txtRef.Text = "C*"
            Key(f.txtRef, Keys.Enter)
            Assert.Equal(60, FileLyoutModule.ViewPoint.X, 3)
            Assert.Equal(40, FileLyoutModule.ViewPoint.Y, 3)
            f.cmdClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub UsedPartsListShowsSavesAndPrintsTheParts()
        Using Answering()
            ' a board without parts: said so, and nothing listed
            CadMainTests.OpenBoard()
            CadMainTests.Main.a3(7).PerformClick()
            CadDrcTests.WaitFor(Function() Messages.Count > 0)
            Assert.Equal({Str(3007)}, Messages)
            Dim f = Forms.X_BUHIN_SRC
            Assert.Equal(0, f.LV1.Items.Count)
            f._CMD_2.PerformClick()
            OpenBoardWithParts()
            CadMainTests.Main.a3(7).PerformClick()
            f = Forms.X_BUHIN_SRC
            Assert.Equal({"C220", "R100"}, f.LV1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray())
            ' CSV
            Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "parts_" & Guid.NewGuid().ToString("N") & ".csv")
            SaveAs = csv
            f._CMD_3.PerformClick()
            Dim rows = IO.File.ReadAllLines(csv)
            Assert.Equal(3, rows.Length)
            Assert.Contains(rows.Skip(1), Function(r) r.StartsWith("1,") AndAlso r.Contains(f.LV1.Items(0).Text))
            ' print on A4 to the PDF printer
            Dim pdf = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
            IO.Directory.CreateDirectory(pdf)
            Dim before = IO.Directory.GetFiles(pdf, "*.pdf").Length
            f._CMD_4.PerformClick()
            Assert.True(f.Fr1.Visible)
            f._CMD_PRE_1.PerformClick()
            CadDrcTests.WaitFor(Function() IO.Directory.GetFiles(pdf, "*.pdf").Length > before)
            Assert.Equal(before + 1, IO.Directory.GetFiles(pdf, "*.pdf").Length)
            Assert.False(f.Fr1.Visible)
            f._CMD_2.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub UsedPartsReportListsALongPartName()
        Using Answering()
            ' a part name of 26 characters, past the report's 20-character column
            OpenBoardWithParts()
            Dim bf = DataSet.ActiveBoardFile.Bfix.GetAt(1)
            bf.B_NM_String = "RESISTOR_NETWORK_0603_4X1K"
            DataSet.ActiveBoardFile.Bfix.SetAt(1, bf)
            CadMainTests.Main.a3(7).PerformClick()
            Dim f = Forms.X_BUHIN_SRC
            Dim report = PathUtility.PUT_DIR & Str(1119)
            Dim since = Date.Now
            f._CMD_1.PerformClick()
            CadPatternTests.CloseViewer(PathUtility.PUT_DIR, since)
            Dim text = IO.File.ReadAllText(report)
            Assert.Contains("RESISTOR_NETWORK_0603_4X1K", text)
            Assert.Contains("C220", text)
            Assert.Empty(Messages)
            f._CMD_2.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub NetSearchSaysWhenNoPinMatches()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(2).PerformClick()
            Dim f = Forms.NETF_LIST
            Assert.True(f.Visible)
            f._CMD_0.PerformClick()
            Assert.True(f.KEY_SRC.Visible)
            f._ZH_1.Text = "U9"
            ' the search button is enabled as the key box is left
            CadMainTests.Raise(f._ZH_1, "OnLeave", EventArgs.Empty)
            f._CMD_SRC_0.PerformClick()
            CadDrcTests.WaitFor(Function() Messages.Count > 0)
            Assert.Equal({Str(5902)}, Messages)
            Assert.False(f.KEY_SRC.Visible)
            f._CMD_2.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' The net list in part mode: the first row picked with the right button, after another row,
    ''' puts its own point in the mark list.
    ''' </summary>
    <Fact>
    Public Sub NetListRightClickOnTheFirstRowMarksItsPoint()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(2).PerformClick()
            Dim f = Forms.NETF_LIST
            Assert.Equal(2, f.LV1.Items.Count)
            ' the second row picked first with the left button, then the first with the right
            CadMainTests.Raise(f.LV1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            f.LV1.Items(1).Selected = True
            Application.DoEvents()
            CadMainTests.Raise(f.LV1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            f.LV1.Items(0).Selected = True
            Application.DoEvents()
            Dim row = f.LV1.Items(0)
            Assert.Equal({row.SubItems(2).Text & "," & row.SubItems(3).Text},
                         f.LV2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "," & i.SubItems(1).Text).ToArray())
            f._CMD_2.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub NetViewShowsThePickedPointAndClosesOnRightClick()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(0).PerformClick()
            Dim f = Forms.NET_VWIE
            Assert.True(f.Visible)
            Assert.Equal(55S, FileLyoutModule.MENU_code)
            ' the net list opened beside it, with the board's nets read back from the engine
            Assert.Equal(2, Forms.NETF_LIST.LV1.Items.Count)
            Dim p1 = Forms.work_dw.P1
            CadMainTests.Raise(p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0))
            CadMainTests.Raise(p1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0))
            ' the engine stand-in picks nothing: the labels are cleared
            Assert.Equal("", f.LB(1).Text)
            CadMainTests.Raise(p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 50, 50, 0))
            CadMainTests.Raise(p1, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 50, 50, 0))
            Assert.False(f.Visible)
            Assert.Equal(999S, FileLyoutModule.MENU_code)
            ' the net list the view opened beside it
            Forms.NETF_LIST.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The board opened again with its saved nets, which the open and the net search read back
    ''' from the engine's net table: the search lists each net's pin.
    ''' </summary>
    <Fact>
    Public Sub NetSearchListsThePinsOfTheOpenedBoard()
        Using Answering()
            OpenBoardWithParts()
            DataSet.ActiveBoardFile.Nets.Save(FileLyoutModule.B_FILE_NAME)
            FileLyoutModule.MENU_code = 1
            PCB_LOAD(FileLyoutModule.B_FILE_NAME, True, 0, 0)
            PCB_LOAD_OKOK()
            FileLyoutModule.MENU_code = 999
            Assert.Equal(2.0, BoadFileModule.NETS(0).X)
            CadMainTests.Main.a3(2).PerformClick()
            Dim f = Forms.NETF_LIST
            Assert.Equal({"C220-1", "R100-1"}, f.LV1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
            f._CMD_2.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SignalNetDisplayShowsWhatTheEngineExtracts()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(5).PerformClick()
            Dim f = Forms.frmSig
            Assert.True(f.Visible)
            ' the engine stand-in extracts no signal
            Assert.Equal(0, f.lvwSig.Items.Count)
            f.cmdClose.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SignalDownKeyOnAnEmptyListMovesNothing()
        Using Answering()
            OpenBoardWithParts()
            CadMainTests.Main.a3(5).PerformClick()
            Dim f = Forms.frmSig
            Assert.Equal(0, f.lvwSig.Items.Count)
            Key(f.txtSig, Keys.Down)
            Assert.True(f.Visible)
            f.cmdClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub VersionShowsTheProgramsVersion()
        Using Answering()
            CadMainTests.OpenBoard()
            CadMainTests.Main.a6(1).PerformClick()
            Dim f = Forms.frmAbout
            Assert.True(f.Visible)
            Assert.Equal(UpgradeUtility.ResourcesGetString(9824, GetType(MIRACLE_1).Assembly.GetName().Version.ToString(3)), f.LabelVersion.Text)
            Assert.Equal(Viewer_Datas.ModelName, f.LabelTitle.Text)
            f.OKButton.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ManualNotInstalledOpensNothing()
        ' the manuals are not shipped: the desktop's opener (here a script noting its call) is not started
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "opener_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim opener = IO.Path.Combine(dir, "xdg-open")
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & dir & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Using Answering()
            Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
            Try
                CadMainTests.OpenBoard()
                CadMainTests.Main.a6(0).PerformClick()
                Threading.Thread.Sleep(500)
                Application.DoEvents()
            Finally
                Environment.SetEnvironmentVariable("PATH", path)
            End Try
            Assert.Equal(120S, FileLyoutModule.MENU_code)
            Assert.False(IO.File.Exists(IO.Path.Combine(dir, "opened")))
            Assert.Empty(Messages)
            ' while the web page item of the same menu reaches the opener
            Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
            Try
                CadMainTests.Main.a6(20).PerformClick()
            Finally
                Environment.SetEnvironmentVariable("PATH", path)
            End Try
            CadDrcTests.WaitFor(Function() IO.File.Exists(IO.Path.Combine(dir, "opened")))
            Assert.StartsWith("http://", IO.File.ReadAllText(IO.Path.Combine(dir, "opened")))
        End Using
    End Sub
End Class
