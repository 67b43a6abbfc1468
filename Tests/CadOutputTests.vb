Imports System.IO
Imports Xunit
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports cad_main有償版

''' <summary>
''' 007_cadmain's output jobs as the main window runs them on a loaded board (CadMainTests.OpenBoard):
''' whole-screen image print and continuous print to the printer (the virtual PDF printer, whose
''' pages land in ~/PDF), DXF and HPGL output, the 3D view, the mini window, cut registration, and
''' the outputs the protect key keeps out of the viewer. Dialogs are answered as a user answers them.
''' </summary>
Public Class CadOutputTests
    Implements IDisposable
    Private Shared SaveAs As String = ""
    Private Shared WithEvents Answerer As New Timer With {.Interval = 200}

    ''' <summary>Dialogs are answered only while a test of this class runs.</summary>
    Public Sub New()
        Answerer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
    End Sub

    Private Shared ReadOnly Property Proc() As Print_Proc
        Get
            Return cad_main有償版.My.MyProject.Forms.Print_Proc
        End Get
    End Property

    ''' <summary>
    ''' A message box is answered OK and Mono's file dialog with SaveAs in its name box.
    ''' </summary>
    Private Shared Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim buttons = f.Controls.OfType(Of Button)()
            Dim ok = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text = "Save")
            If f.GetType().Name.Contains("MessageBox") AndAlso ok IsNot Nothing Then
                f.BeginInvoke(New Action(AddressOf ok.PerformClick))
            ElseIf f.GetType().Name = "DialogForm" AndAlso ok IsNot Nothing Then
                f.Controls.OfType(Of ComboBox).Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = SaveAs
                f.BeginInvoke(New Action(AddressOf ok.PerformClick))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A drawing named name (TOP unless given) with the first layer, made in the drawing list of
    ''' the open Print_Proc (New by button, left unless given, its question answered OK, then a
    ''' layer row, the mount choice given and Set), and ticked.
    ''' </summary>
    Private Shared Sub NewDrawing(Optional ByVal name As String = "TOP", Optional ByVal button As MouseButtons = MouseButtons.Left, Optional ByVal mount As Integer = 0)
        CadMainTests.Raise(Proc.CMD_New, "OnMouseDown", New MouseEventArgs(button, 1, 1, 1, 0))
        Proc.Name_TXT.Text = name
        Proc.CMD_LayAdd.PerformClick()
        Application.DoEvents()
        Proc.LayerCombo.SelectedIndex = 0
        If mount > 0 Then Proc.PartCombo.SelectedIndex = mount
        Proc.CMD_Set.PerformClick()
        Application.DoEvents()
        Proc.ZumenList.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Checked = True
    End Sub

    ''' <summary>Prints with Print_Proc's print button and waits for the new page file of the PDF printer.</summary>
    Private Shared Function PrintedPages() As Integer
        Dim pdf = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Directory.CreateDirectory(pdf)
        Dim before = Directory.GetFiles(pdf, "*.pdf").Length
        Proc.CMD_PRI.PerformClick()
        Dim t0 = Now
        While Directory.GetFiles(pdf, "*.pdf").Length = before AndAlso (Now - t0).TotalSeconds < 30
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return Directory.GetFiles(pdf, "*.pdf").Length - before
    End Function

    <Fact>
    Public Sub ImagePrintPrintsTheScreenOnThePrinter()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("全体画面イメージ印刷"), EventArgs.Empty)
        Application.DoEvents()
        Assert.True(Proc.Visible)
        Assert.Equal(1, PrintedPages())
        ' the job closes its window when the page is out
        Assert.False(Proc.Visible)
    End Sub

    <Fact>
    Public Sub ContinuousPrintPrintsTheTickedDrawing()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("連続印刷"), EventArgs.Empty)
        Application.DoEvents()
        Assert.Equal(0, Proc.PutTarget.SelectedIndex)
        NewDrawing()
        Assert.Equal(1, PrintedPages())
        Proc.Close()
    End Sub

    <Fact>
    Public Sub NewByTheRightButtonGoesBeforeTheSelectedDrawing()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("連続印刷"), EventArgs.Empty)
        Application.DoEvents()
        NewDrawing()
        ' with the first drawing selected, the right button inserts the new one in its place
        Proc.ZumenList.Items(0).Selected = True
        Application.DoEvents()
        NewDrawing("BOT", MouseButtons.Right)
        Assert.Equal({"BOT", "TOP"}, Proc.ZumenList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Proc.Close()
    End Sub

    ''' <summary>
    ''' Two drawings with their mount choices (the third, then SMD) saved as the board's print
    ''' parameters and read again with the mount data on: each drawing gets its own choice back.
    ''' </summary>
    <Fact>
    Public Sub SavedParametersGiveEachDrawingItsMountChoice()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("連続印刷"), EventArgs.Empty)
        Application.DoEvents()
        NewDrawing("TOP", mount:=2)
        NewDrawing("BOT", mount:=1)
        SaveAs = Common.FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "PPR")
        Proc._CMD_L_S_1.PerformClick()
        Application.DoEvents()
        ' the mount data is read only where bit 64 of PayViewer is set
        Dim pay = DD_Data_MODULE.PayViewer
        DD_Data_MODULE.PayViewer = 64
        Try
            Proc.ParaRead(SaveAs, 0)
        Finally
            DD_Data_MODULE.PayViewer = pay
        End Try
        Dim sides = CType(GetType(Print_Proc).GetField("Mount_Men", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Proc), Short())
        Proc.Close()
        Assert.Equal({2S, 1S}, {sides(1), sides(2)})
    End Sub

    <Fact>
    Public Sub DxfOutputWritesTheDrawingToADxfFile()
        CadMainTests.OpenBoard()
        CadMainTests.Main.OutputMenu_Click(New ToolStripMenuItem("DXF"), EventArgs.Empty)
        Application.DoEvents()
        ' the DXF item opens the drawing print with the file output chosen
        Assert.Equal(2, Proc.PutTarget.SelectedIndex)
        NewDrawing()
        SaveAs = Path.Combine(Path.GetTempPath(), "dxf" & Guid.NewGuid().ToString("N") & ".DXF")
        Proc.CMD_PRI.PerformClick()
        Application.DoEvents()
        Proc.Close()
        Dim dxf = File.ReadAllLines(SaveAs).Select(Function(l) l.Trim()).ToList()
        ' the board's extent in the header, then the layer table and the entities, and the end
        Dim ext = dxf.IndexOf("$EXTMAX")
        Assert.Equal(100.0, Val(dxf(ext + 2)))
        Assert.Equal(80.0, Val(dxf(ext + 4)))
        Assert.Contains("ENTITIES", dxf)
        Assert.Equal("EOF", dxf.Last())
    End Sub

    <Fact>
    Public Sub FailedDxfOutputGivesTheSuppressedLandsBack()
        CadMainTests.OpenBoard()
        CadMainTests.Main.OutputMenu_Click(New ToolStripMenuItem("DXF"), EventArgs.Empty)
        Application.DoEvents()
        NewDrawing()
        Proc.chkLayout.Checked = True
        Proc.chkSuppress.Checked = True
        Dim before = Global_Data_MODULE.InnerData
        ' a file that cannot be made stops the output with its message
        SaveAs = Path.Combine("/proc", "dxf" & Guid.NewGuid().ToString("N") & ".DXF")
        Proc.CMD_PRI.PerformClick()
        Application.DoEvents()
        Proc.Close()
        Assert.Equal(before, Global_Data_MODULE.InnerData)
    End Sub

    <Fact>
    Public Sub HpglOutputWritesThePlotterFile()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("連続印刷"), EventArgs.Empty)
        Application.DoEvents()
        Proc.PutTarget.SelectedIndex = 1
        NewDrawing()
        SaveAs = Path.Combine(Path.GetTempPath(), "hp" & Guid.NewGuid().ToString("N") & ".PGL")
        Proc.CMD_PRI.PerformClick()
        Application.DoEvents()
        Proc.Close()
        Dim plot = File.ReadAllLines(SaveAs)
        ' initialised, pen and letter size chosen, the board and drawing named, and the pen put away
        Assert.Equal("IN;", plot.First())
        Assert.Contains(plot, Function(l) l.Contains(";LBVIEW") AndAlso l.Contains("TOP"))
        Assert.Equal("PU;SP0;", plot.Last())
    End Sub

    ''' <summary>
    ''' The mark list of a layer pair whose one hole row uses the ordinary mark "A" leaves the "@"
    ''' mark of the shape table as it is. With no plot file open the HPGL list stops at its pen.
    ''' </summary>
    <Fact>
    Public Sub MarkListLeavesTheUnusedAtMarksAsTheyAre()
        CadMainTests.OpenBoard()
        CadMainTests.Main.PrintMenu_Click(New ToolStripMenuItem("連続印刷"), EventArgs.Empty)
        Application.DoEvents()
        Proc.chkHPGL.Checked = True
        Dim holes = HoleSetTbl, marks = DCD_to_BP
        Try
            ' shape 1 the "@" mark with one record, shape 2 the mark "A"
            Dim ix(2) As Common.BFIndex_MODULE.BFIndex, dt(2) As Common.TFDATA_MODULE.TFDATA
            ix(0).SP(0) = 3
            ix(1).flg = 1 : ix(1).B_NM_String = "@1" : ix(1).SP(0) = 1 : ix(1).EP(0) = 2 : ix(1).x2(0) = 2 : ix(1).y2(0) = 2
            ix(2).flg = 1 : ix(2).B_NM_String = "A" : ix(2).x2(0) = 2 : ix(2).y2(0) = 2
            dt(1).flg = 1 : dt(1).typ = 2 : dt(1).R0 = 1 : dt(1).R1 = 1
            BoadFileModule.S_BF_IX = ix
            BoadFileModule.S_BTF_DT = dt
            ReDim HoleSetTbl(1)
            HoleSetTbl(1).Initialize()
            HoleSetTbl(0).DCD = 1
            HoleSetTbl(1).DCD = 10 : HoleSetTbl(1).flg = 1 : HoleSetTbl(1).CNT = 4 : HoleSetTbl(1).Size(0) = 0.8
            DCD_to_BP = {0, 3}
            Dim pair = CType(GetType(Print_Proc).GetField("FR_TO", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Proc), Short())
            pair(0) = 0 : pair(1) = 0
            Proc.MarkList(0, 1)
            Assert.Equal({1.0, 1.0}, {BoadFileModule.S_BTF_DT(1).R0, BoadFileModule.S_BTF_DT(1).R1})
        Finally
            HoleSetTbl = holes
            DCD_to_BP = marks
            Proc.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MiniWindowMovesTheViewWhereItIsClicked()
        CadMainTests.OpenBoard()
        ' zoomed in past 1 the mini window shows the whole board
        While FileLyoutModule.BAI <= 1
            CadMainTests.Main.a2(0).PerformClick()
        End While
        Dim mini = cad_main有償版.My.MyProject.Forms.mini
        Assert.True(mini.Visible)
        Dim left = FileLyoutModule.MX1, top = FileLyoutModule.MY2
        ' a right click near its top-left corner moves the view there, keeping its size
        CadMainTests.Raise(mini, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
        Assert.True(FileLyoutModule.MX1 < left)
        Assert.True(FileLyoutModule.MY2 > top)
    End Sub

    <Fact>
    Public Sub CutRegistersTheBoxedPartOfTheScreen()
        CadMainTests.OpenBoard()
        CadMainTests.Main.a5_Click(CadMainTests.Main.a5(40), EventArgs.Empty)
        Application.DoEvents()
        Dim cut = cad_main有償版.My.MyProject.Forms.CUT
        Assert.True(cut.Visible)
        Dim before = CUT_VR(0).flg
        ' a box from one click to the next on the drawing area, the mouse moved there (the job
        ' reads the screen position; it handles every second move, so each point gets two)
        Dim p1 = cad_main有償版.My.MyProject.Forms.work_dw.P1
        For Each pt In New Point() {New Point(40, 40), New Point(100, 80)}
            Cursor.Position = p1.PointToScreen(pt)
            CadMainTests.Raise(p1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
            CadMainTests.Raise(p1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pt.X, pt.Y, 0))
            CadMainTests.Raise(p1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0))
            CadMainTests.Raise(p1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0))
        Next
        Assert.Equal(before + 1, CUT_VR(0).flg)
        Using img = Image.FromFile(CUT_VR(before + 1).PASS)
            ' the box less its one-pixel border
            Assert.Equal(New Size(58, 38), img.Size)
        End Using
        cut.Close()
    End Sub

    <Fact>
    Public Sub ThreeDViewOpensOnTheBoard()
        CadMainTests.OpenBoard()
        CadMainTests.Main.a2_Click(CadMainTests.Main.a2(6), EventArgs.Empty)
        Application.DoEvents()
        Dim view = cad_main有償版.My.MyProject.Forms.frm_3D
        Assert.True(view.Visible)
        Assert.Equal(ShowStatus.Show, mini_win_ON(42))
        view.Close()
        Assert.Equal(ShowStatus.Hide, mini_win_ON(42))
    End Sub

    ''' <summary>
    ''' Without the protect key the paid outputs stay out of the viewer: the mount data output and
    ''' the hole drawing print are hidden, while DXF output and the prints are offered.
    ''' </summary>
    <Fact>
    Public Sub PaidOutputsStayBehindTheKeyCheck()
        CadMainTests.OpenBoard()
        Assert.False(CadMainTests.Main.a1(68).Available, "mount output")
        Assert.False(CadMainTests.Main.a1(9).Available, "hole drawing")
        Assert.True(CadMainTests.Main.a1(71).Available, "DXF output")
    End Sub
End Class
