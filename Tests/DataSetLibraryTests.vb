Imports Xunit
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Public Class DataSetLibraryTests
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
        Assert.True(board.PLayer.Load(name) And board.Apt.Load(name) And board.Stack.Load(name) And board.Tfdt.Load(name))
        board.InitializeTfix()
        board.Netz.FromArray(New NETZOKU_Module.NETZOKU() {board.Netz.CreateControlData()})
        For layer As Short = 270 To 274
            board.TFDT_SOU_set(layer)
        Next
        board.Apt.Add(10S, ShapeType.Circle, New Single() {1.5F, 0, 0, 0, 0})
        board.Apt.Add(11S, ShapeType.Square, New Single() {2.0F, 3.0F, 0, 0, 0})
        Dim rec As New TFDATA_MODULE.TFDATA
        rec.Initialize()
        rec.flg = 1 : rec.typ = 1 : rec.L = 1 : rec.DCD = 10
        rec.R(0) = 12.5F : rec.R(1) = -3.25F
        Dim index As Integer = CInt(board.Tfix.GetAt(1).SP)
        board.Tfdt.SetAt(index, rec)
        ' Saved part by part, as the program writes a board.
        Assert.True(board.Tfix.Save(name) And board.Tfdt.Save(name) And board.Apt.Save(name) And
                    board.PLayer.Save(name) And board.Pcnv.Save(name) And board.Stack.Save(name) And board.Netz.Save(name))
        files.Remove(board)

        Dim again As New BoardFile(name)
        Assert.True(files.Load(again, 0, 0))
        Dim apt As DCAPT_MODULE.DCAPT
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
    Public Sub ClearedBoardCountsNoRecordsAndTakesNewOnes()
        Dim name = NewBoardName()
        Dim files = DataSet.Instance().FileManager
        Dim board As New BoardFile(name)
        files.Add(board, 0, 0)
        ' Tables not loaded yet (a board from Gerber input has no NET or SIG file) count none.
        Assert.Equal(0, CInt(board.Nets.GetAt(0).X))
        Assert.Equal(0, board.Signal.DataCount)
        board.ClearBoard(False)
        Assert.Equal(0, board.Netc.DataCount)
        Assert.Equal(99, CInt(board.Tfix.GetAt(0).EP))
        board.Netc.Add(New NETCOLOR_MODULE.NETCOLOR With {.col = 5})
        Assert.Equal(1, board.Netc.DataCount)
        files.Remove(board)
    End Sub

    <Fact>
    Public Sub SystemParametersLoadDefaultsWhenMissingAndTheSavedValuesWhenPresent()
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
    Public Sub SystemAttributesAreWrittenWhenMissingAndReadBack()
        PathUtility.DirectorySetting()
        Dim fn = PathUtility.SYS_DIR & "System.atr"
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
