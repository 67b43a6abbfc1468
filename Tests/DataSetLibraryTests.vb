Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

''' <summary>
''' Each test makes its board under a new temporary folder and registers it with the FileManager of
''' the shared DataSet instance; module values such as FileLyoutModule's and NetDef's stay shared
''' between tests.
''' </summary>
Public Class DataSetLibraryTests
    ''' <summary>
    ''' Each call makes a new, empty folder with a GUID name; only the folder is created, so
    ''' TEST.PCB and the files beside it do not exist until a test saves them.
    ''' </summary>
    Private Shared Function NewBoardName() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "board_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, "TEST.PCB")
    End Function

    <Fact>
    Public Sub BoardSavedAndLoadedAgainKeepsItsTables()
        Dim name = NewBoardName()
        Dim files = DataSet.Instance().FileManager
        ' A new board: registered and active, its tables read from files that are not there yet.
        Dim board As New BoardFile(name)
        files.Add(board, 0, 0)
        ' And, unlike AndAlso, evaluates every operand, so each table's Load runs even when an
        ' earlier one returns False, and the assert then checks the combined result.
        Assert.True(board.PLayer.Load(name) And board.Apt.Load(name) And board.Stack.Load(name) And board.Tfdt.Load(name))
        board.InitializeTfix()
        ' Netz is given exactly one record, the one CreateControlData returns, before the board is
        ' saved.
        board.Netz.FromArray(New NETZOKU_Module.NETZOKU() {board.Netz.CreateControlData()})
        ' Layers 270 to 274 are set up here; after reloading, the test compares layer 274's SP
        ' with the one the first board holds.
        For layer As Short = 270 To 274
            board.TFDT_SOU_set(layer)
        Next
        board.Apt.Add(10S, ShapeType.Circle, New Single() {1.5F, 0, 0, 0, 0})
        board.Apt.Add(11S, ShapeType.Square, New Single() {2.0F, 3.0F, 0, 0, 0})
        Dim rec As New TFDATA_MODULE.TFDATA
        rec.Initialize()
        rec.flg = 1 : rec.typ = 1 : rec.L = 1 : rec.DCD = 10
        rec.R(0) = 12.5F : rec.R(1) = -3.25F
        ' The record goes to the position in layer 1's SP, as InitializeTfix left it.
        Dim index As Integer = CInt(board.Tfix.GetAt(1).SP)
        board.Tfdt.SetAt(index, rec)
        ' Saved part by part, as the program writes a board.
        Assert.True(board.Tfix.Save(name) And board.Tfdt.Save(name) And board.Apt.Save(name) And
                    board.PLayer.Save(name) And board.Pcnv.Save(name) And board.Stack.Save(name) And board.Netz.Save(name))
        ' The first board leaves the FileManager before the same name is loaded again through
        ' files.Load, so the second object's tables come from the saved files.
        files.Remove(board)

        Dim again As New BoardFile(name)
        Assert.True(files.Load(again, 0, 0))
        Dim apt As DCAPT_MODULE.DCAPT
        ' Apt entries are keyed by the number given to Apt.Add; R1 holds the second size value,
        ' 3.0 for the square.
        Assert.True(again.Apt.TryGetValue(11S, apt))
        Assert.Equal(ShapeType.Square, CType(apt.typ, ShapeType))
        Assert.Equal(3.0F, apt.R1)
        Assert.Equal(board.Tfix.GetAt(274).SP, again.Tfix.GetAt(274).SP)
        Dim back = again.Tfdt.GetAt(index)
        Assert.Equal(12.5F, back.R(0))
        Assert.Equal(-3.25F, back.R(1))
        Assert.Equal(10S, back.DCD)
        files.Remove(again)
    End Sub

    <Fact>
    Public Sub PackedLayerKeepsEveryRecordAndItsLinks()
        Dim name = NewBoardName()
        Dim files = DataSet.Instance().FileManager
        Dim board As New BoardFile(name)
        files.Add(board, 0, 0)
        Assert.True(board.PLayer.Load(name) And board.Apt.Load(name) And board.Stack.Load(name) And board.Tfdt.Load(name))
        board.InitializeTfix()
        board.TFDT_SOU_set(5S)
        ' 150 records written as an edit writes them, so the layer runs on into a second block.
        Dim ep As Single = board.Tfix.GetAt(5).EP
        Dim cnt As Short = board.Tfix.GetAt(5).CNT
        ' pos(i) keeps the position EP_Save gives after record i is written, with slot 0 unused;
        ' R0 = i tags each record so it can be found again after packing.
        Dim pos(150) As Integer
        For i As Integer = 1 To 150
            BoadFileModule.TFDT.Initialize()
            BoadFileModule.TFDT.flg = 1 : BoadFileModule.TFDT.typ = 1 : BoadFileModule.TFDT.L = 5 : BoadFileModule.TFDT.R0 = i
            BoadFileModule.TFDT_set(ep, cnt)
            pos(i) = CInt(BoadFileModule.EP_Save)
        Next
        board.Tfix.SetEP_CNT(5, ep, cnt, 1)
        ' Records 120 and 130 become a typ 17 pair that refer to each other by position.
        Dim a = board.Tfdt.GetAt(pos(120)) : a.typ = 17 : a.R6 = pos(130) : board.Tfdt.SetAt(pos(120), a)
        Dim b = board.Tfdt.GetAt(pos(130)) : b.typ = 17 : b.R6 = pos(120) : board.Tfdt.SetAt(pos(130), b)
        ' A second pack over an already packed layer must keep the same 150 records and links.
        For pass As Integer = 1 To 2
            board.PackTfdt()
            ' Walked as the viewer walks a layer: an IID 9 record sends the walk on to its R0.
            Dim found As New Dictionary(Of Integer, Integer)
            ' The walk runs from SP until EP, follows an IID 9 record to the position in its R0,
            ' skips IID 10 and records whose flg is not 1, and maps each remaining record's R0 tag
            ' to its position.
            Dim p As Integer = CInt(board.Tfix.GetAt(5).SP)
            Do While p < board.Tfix.GetAt(5).EP
                Dim t = board.Tfdt.GetAt(p)
                If t.IID = 9 Then p = CInt(t.R0) : Continue Do
                If t.flg = 1 AndAlso t.IID <> 10 Then found(CInt(t.R0)) = p
                p += 1
            Loop
            ' found keeps one entry per distinct tag, so 150 entries means every tag from 1 to 150
            ' was reached.
            Assert.Equal(150, found.Count)
            Assert.Equal(found(130), CInt(board.Tfdt.GetAt(found(120)).R6))
            Assert.Equal(found(120), CInt(board.Tfdt.GetAt(found(130)).R6))
        Next
        files.Remove(board)
    End Sub

    <Fact>
    Public Sub BoardSettingsSavedAndLoadedAgainKeepTheirValues()
        Dim name = NewBoardName()
        Dim board As New BoardFile(name)
        DataSet.Instance().FileManager.Add(board, 0, 0)
        board.Apt.Load(name) : board.Stack.Load(name)
        ' both are written in the general section and read back from it
        FileLyoutModule.MirrorCenter = 1 : FileLyoutModule.psbflg = 0
        Assert.True(board.ValValues.Save(name))
        FileLyoutModule.MirrorCenter = 0 : FileLyoutModule.psbflg = 1
        Assert.True(board.ValValues.Load(name))
        Assert.Equal(1, CInt(FileLyoutModule.MirrorCenter))
        Assert.Equal(0S, FileLyoutModule.psbflg)
        DataSet.Instance().FileManager.Remove(board)
    End Sub

    <Fact>
    Public Sub ClearedBoardCountsNoRecordsAndTakesNewOnes()
        Dim name = NewBoardName()
        Dim files = DataSet.Instance().FileManager
        Dim board As New BoardFile(name)
        files.Add(board, 0, 0)
        ' Tables not loaded yet (a board from Gerber input has no NET or SIG file) count none.
        Assert.Equal(0, CInt(board.Nets.GetAt(0).X))
        Assert.Equal(0, board.Signal.DataCount)
        ' ClearBoard(False) empties Netc and leaves 99 in layer 0's EP; Netc.Add must still work
        ' afterwards.
        board.ClearBoard(False)
        Assert.Equal(0, board.Netc.DataCount)
        Assert.Equal(99, CInt(board.Tfix.GetAt(0).EP))
        board.Netc.Add(New NETCOLOR_MODULE.NETCOLOR With {.col = 5})
        Assert.Equal(1, board.Netc.DataCount)
        files.Remove(board)
    End Sub

    <Fact>
    Public Sub SystemParametersLoadDefaultsWhenMissingAndTheSavedValuesWhenPresent()
        ' DirectorySetting fills SYS_DIR; deleting SYSTEM.PAR first makes Load use its defaults,
        ' of which SYS_PARA(1) = 300 is checked.
        PathUtility.DirectorySetting()
        Dim fn = PathUtility.SYS_DIR & "SYSTEM.PAR"
        FileUtility.FileDelete(fn)
        Dim par As New SysParFile
        Assert.True(par.Load())
        Assert.Equal(300.0F, par.SYS_PARA(1))
        par.SYS_PARA(1) = 123
        par.SYS_COM(0) = "COMMENT"
        Assert.True(par.Save())
        Dim again As New SysParFile
        Assert.True(again.Load())
        Assert.Equal(123.0F, again.SYS_PARA(1))
        Assert.Equal("COMMENT", again.SYS_COM(0))
    End Sub

    <Fact>
    Public Sub SystemParametersSetAsideComeBackAfterEdits()
        ' SaveDatas keeps a copy of SYS and BackDatas restores it; a second restore after another
        ' edit still gives 300, so the copy outlives the first restore.
        Dim par As New SysParFile
        par.SYS.para(1) = 300
        par.SaveDatas()
        par.SYS.para(1) = 123
        par.BackDatas()
        Assert.Equal(300.0F, par.SYS.para(1))
        par.SYS.para(1) = 456
        par.BackDatas()
        Assert.Equal(300.0F, par.SYS.para(1))
    End Sub

    <Fact>
    Public Sub GridTablesSavedOneByOneGoToTheBoardsParameterFile()
        PathUtility.DirectorySetting()
        Dim name = NewBoardName()
        ' The .1PR file already holds an SGRID line; each Save call writes its own grid table into
        ' it, and LoadGrid on a new BoardFile must read all three back.
        IO.File.WriteAllLines(IO.Path.ChangeExtension(name, "1PR"), {"SGRID,1,2.54,2.54,,,,,,,,"})
        Dim grid = New BoardFile(name).GridValues
        grid.GRID(0, 0) = 1 : grid.GRID(0, 1) = 1.27F : grid.GRID(1, 1) = 1.27F
        grid.iGRID(1, 0) = 1 : grid.iGRID(1, 2) = 5
        grid.hGRID(1, 0) = 1 : grid.hGRID(1, 2) = 7
        Assert.True(grid.SaveSGrid(name) And grid.SaveiGrid(name) And grid.SaveHGrid(name))
        Dim again = New BoardFile(name).GridValues
        Assert.True(again.LoadGrid(name))
        Assert.Equal(1.27F, again.GRID(0, 1))
        Assert.Equal(5.0F, again.iGRID(1, 2))
        Assert.Equal(7.0F, again.hGRID(1, 2))
    End Sub

    <Fact>
    Public Sub SystemAttributesAreWrittenWhenMissingAndReadBack()
        PathUtility.DirectorySetting()
        Dim fn = PathUtility.SYS_DIR & "System.atr"
        ' With System.atr deleted, Load must write it; a second SysAtrFile then reads the file and
        ' must see the same layer name and attribute.
        FileUtility.FileDelete(fn)
        Dim atr As New SysAtrFile
        atr.Load()
        Assert.True(FileUtility.GetFileExists(fn))
        Dim again As New SysAtrFile
        again.Load()
        Assert.Equal(atr.LayerName(1), again.LayerName(1))
        Assert.Equal(atr.Attr(1).znm, again.Attr(1).znm)
    End Sub
End Class
