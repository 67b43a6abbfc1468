Imports Xunit
Imports Common

Public Class FileIOSplitTests
    <Fact>
    Public Sub SplitFileRoundTripPadsMissingFields()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "split_" & Guid.NewGuid().ToString("N") & ".csv")
        Dim output As New FileIOSplit.FileOutput(path, 2)
        output.SetSplit("A", "B", "C")
        output.SetSplit("X")
        output.Close()
        Dim input As New FileIOSplit.FileInput(path)
        Assert.Equal(New String() {"A", "B", "C"}, input.ReadSplitLine())
        Assert.Equal(New String() {"X", "", ""}, input.ReadSplitLine())
        Assert.Equal(-1, input.Peek)
        input.Close()
        IO.File.Delete(path)
    End Sub
End Class

''' <summary>
''' Unit conversions the drawing panels rest on (Vb6Graphics turns scale units into millimetres
''' through UnitUtility).
''' </summary>
Public Class UnitUtilityTests
    <Fact>
    Public Sub ConvertsInchesMilsAndTwipsToMillimetres()
        Assert.Equal(25.4, UnitUtility.ToMillimeters(1, Vb6Enum_MODULE.Vb6ScaleMode.VbInches), 6)
        Assert.Equal(25.4, UnitUtility.ToMillimeters(1000, Vb6Enum_MODULE.Vb6ScaleMode.VbMill), 6)
        Assert.Equal(25.4, UnitUtility.ToMillimeters(1440, Vb6Enum_MODULE.Vb6ScaleMode.VbTwips), 2)
        Assert.Equal(7.5, UnitUtility.ToMillimeters(7.5, Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters))
        Assert.Equal(57, UnitUtility.ToTwip(1, Vb6Enum_MODULE.Vb6ScaleMode.VbMillimeters))
        Assert.Equal(1440, UnitUtility.ToTwip(1000, Vb6Enum_MODULE.Vb6ScaleMode.VbMill))
    End Sub

    <Fact>
    Public Sub RejectsScaleModesWithoutALength()
        Assert.Throws(Of Exception)(Function() UnitUtility.ToMillimeters(1, Vb6Enum_MODULE.Vb6ScaleMode.VbPixels))
        Assert.Throws(Of Exception)(Function() UnitUtility.ToTwip(1, Vb6Enum_MODULE.Vb6ScaleMode.VbUser))
    End Sub
End Class

''' <summary>
''' The user scale a board view sets with Scale(X_MIN, Y_MAX, X_MAX, Y_MIN): board coordinates,
''' Y up, onto the panel's pixels.
''' </summary>
Public Class Vb6GraphicsScaleTests
    <Fact>
    Public Sub UserScaleMapsBoardCoordinatesOntoPixels()
        Using bmp As New Bitmap(400, 200), g As Graphics = Graphics.FromImage(bmp)
            Dim vg As New Vb6Graphics
            vg.Width = 400 : vg.Height = 200 : vg.MyGraphics = g
            vg.Scale(0, 50, 100, 0, Vb6Enum_MODULE.Vb6ScaleMode.VbUser)
            Assert.Equal(Vb6Enum_MODULE.Vb6ScaleMode.VbUser, vg.ScaleMode)
            Dim pts() As PointF = {New PointF(0, 50), New PointF(50, 25), New PointF(100, 0)}
            vg.ToPixelsPoints(pts)
            ' Within a pixel: the scale is widened by 1/Width (1/Height) against rounding.
            Assert.Equal(0.0, pts(0).X, 1.0) : Assert.Equal(0.0, pts(0).Y, 1.0)
            Assert.Equal(200.0, pts(1).X, 1.0) : Assert.Equal(100.0, pts(1).Y, 1.0)
            Assert.Equal(400.0, pts(2).X, 1.5) : Assert.Equal(200.0, pts(2).Y, 1.5)
            Assert.Equal(40.0, vg.ToPixelsRadius(10), 0.5)
            ' A range of exactly the panel size is plain pixels.
            vg.Scale(0, 0, 400, 200, Vb6Enum_MODULE.Vb6ScaleMode.VbUser)
            Assert.Equal(Vb6Enum_MODULE.Vb6ScaleMode.VbPixels, vg.ScaleMode)
        End Using
    End Sub
End Class

''' <summary>
''' Fixed-length record files of the board (layer table TFIndex, 64 bytes a record) and a file kept
''' in a stored layout that differs from the in-memory one (USER through USER_IO).
''' </summary>
Public Class RecordFileTests
    Private Shared Function TempFile(ByVal ext As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "common_" & Guid.NewGuid().ToString("N") & "." & ext)
    End Function

    <Fact>
    Public Sub LayerTableRoundTripsAndLosesKasiOfRecords271To274()
        Dim path = TempFile("PDT")
        Dim datas(299) As TFIndex
        For i = 0 To 299
            datas(i).Initialize()
            datas(i).LNO = CShort(i) : datas(i).KASI = 1 : datas(i).KGX = i * 0.5
        Next
        FileUtility.BinaryPut(path, datas)
        Try
            Assert.Equal(300L * 64, New IO.FileInfo(path).Length)
            Dim back() As TFIndex = Nothing
            Dim fa As New FileAccessor
            fa.GetAllData(path, back)
            Assert.Equal(300, back.Length)
            Assert.Equal(CShort(123), back(123).LNO)
            Assert.Equal(61.5, back(123).KGX)
            Assert.Equal(CByte(101), back(5).IID)
            Assert.Equal(CByte(1), back(269).KASI)
            Assert.Equal(CByte(0), back(270).KASI)
            Assert.Equal(CByte(0), back(273).KASI)
            Assert.Equal(CByte(1), back(274).KASI)
            fa.GetAllData_Rec(path, back)
            Assert.Equal(300, back.Length)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub MissingRecordFileGivesOneInitializedRecord()
        Dim back() As TFIndex = Nothing
        FileUtility.BinaryGet(TempFile("PDT"), back)
        Assert.Single(back)
        Assert.Equal(CByte(101), back(0).IID)
    End Sub

    <Fact>
    Public Sub StoredLayoutKeepsNamesAndPasswordsOfEveryUser()
        Dim path = TempFile("USR")
        Dim users(1) As USER_MODULE.USER
        For u = 0 To 1
            users(u).Initialize()
            users(u).cd(6) = CShort(u + 1)
            users(u).NM(3) = "OPERATOR" & u
            users(u).s(32, 6) = "PW-last" & u
            users(u).s(1, 0) = "PW-first" & u
        Next
        FileUtility.BinaryPutIO(Of USER_MODULE.USER, USER_MODULE.USER_IO)(path, users)
        Try
            Dim back() As USER_MODULE.USER = Nothing
            FileUtility.BinaryGetIO(Of USER_MODULE.USER, USER_MODULE.USER_IO)(path, back)
            Assert.Equal(2, back.Length)
            Assert.Equal(CShort(2), back(1).cd(6))
            Assert.Equal("OPERATOR1", back(1).NM(3).Trim())
            Assert.Equal("PW-last1", back(1).s(32, 6).Trim())
            Assert.Equal("PW-first0", back(0).s(1, 0).Trim())
            Assert.Equal("", back(0).s(0, 1).Trim())
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' A table in the stored layout that cannot be written (its folder is missing) is not
    ''' reported as saved.
    ''' </summary>
    <Fact>
    Public Sub StoredLayoutTableInAMissingFolderIsNotSaved()
        Dim users(0) As USER_MODULE.USER
        users(0).Initialize()
        Assert.ThrowsAny(Of Exception)(Sub() FileUtility.BinaryPutIO(Of USER_MODULE.USER, USER_MODULE.USER_IO)(IO.Path.Combine(TempFile("dir"), "ONE.USR"), users))
    End Sub

    <Fact>
    Public Sub SignalRecordKeepsItsPartListThroughSaveAndLoad()
        Dim path = TempFile("SIG")
        Dim sigs(0) As SigInf_MODULE.SigInf
        sigs(0).Initialize()
        sigs(0).SIG = "GND"
        sigs(0).ReDimRpt(1)
        FileUtility.BinaryPutOriginal(path, sigs)
        Try
            Dim back() As SigInf_MODULE.SigInf = Nothing
            FileUtility.BinaryGetOriginal(path, back)
            Assert.Equal("GND", back(0).SIG)
            Assert.Equal(2, back(0).rpt.Length)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' The net colour and net attribute records load and keep the byte layout the engine reads.
    ''' </summary>
    <Fact>
    Public Sub NetRecordsKeepTheirEngineLayout()
        Assert.Equal(35, Runtime.InteropServices.Marshal.SizeOf(GetType(NETCOLOR_MODULE.NETCOLOR)))
        Assert.Equal(4, Runtime.InteropServices.Marshal.OffsetOf(GetType(NETCOLOR_MODULE.NETCOLOR), "SIG").ToInt32())
        Assert.Equal(28, Runtime.InteropServices.Marshal.SizeOf(GetType(NETZOKU_Module.NETZOKU)))
        Assert.Equal(12, Runtime.InteropServices.Marshal.OffsetOf(GetType(NETZOKU_Module.NETZOKU), "p").ToInt32())
        Assert.Equal(164, Runtime.InteropServices.Marshal.SizeOf(GetType(CirclesData)))
        Assert.Equal(108, Runtime.InteropServices.Marshal.OffsetOf(GetType(RectsData), "siz").ToInt32())
    End Sub

    ''' <summary>
    ''' The locking accessor locks the file number once the file is open and unlocks it before
    ''' closing; the pin table keeps all eight pin bytes through its flat form.
    ''' </summary>
    <Fact>
    Public Sub LockingAccessorOpensAndClosesAndPinTableKeepsEightPinBytes()
        Dim path = TempFile("PDT")
        Dim recs(0) As TFIndex
        recs(0).Initialize() : recs(0).LNO = 7
        FileUtility.BinaryPut(path, recs)
        Try
            Dim acc As Object = Activator.CreateInstance(GetType(FileAccessor).Assembly.GetType("Common.GenericCFileAccessBase`1").MakeGenericType(GetType(TFIndex)))
            Dim rec As New TFIndex
            acc.Open(path, rec)
            acc.GetData(rec, 1)
            acc.Close()
            Assert.Equal(CShort(7), rec.LNO)
        Finally
            IO.File.Delete(path)
        End Try
        Dim pt, back As Npttbl_MODULE.Npttbl
        pt.Initialize() : back.Initialize()
        pt.pin = Text.Encoding.ASCII.GetBytes("ABCDEFGH")
        Dim flat As Object = Activator.CreateInstance(GetType(Npttbl_MODULE).Assembly.GetType("Common.Npttbl_MODULE+Npttbl_Declare"))
        flat.FromManagedData(pt)
        flat.ToManagedData(back)
        Assert.Equal("ABCDEFGH", StringUtility.GetStr(back.pin))
    End Sub
End Class

''' <summary>
''' Name fields stored as fixed byte runs in the records: Shift-JIS, cut at the first NUL.
''' </summary>
Public Class FixedNameFieldTests
    <Fact>
    Public Sub NameBytesAreShiftJisUpToTheFirstNul()
        Dim b() As Byte = {&H95, &H94, &H95, &H69, 0, &H41}
        Assert.Equal("部品", StringUtility.GetStr(b))
        Dim c() As Byte = Nothing
        StringUtility.PutStr("部品", c)
        Assert.Equal(New Byte() {&H95, &H94, &H95, &H69}, c)
        Dim p As P_TBL_MODULE.P_TBL
        p.NM_String = "TOP"
        Assert.Equal("TOP", p.NM_String)
        Assert.Equal(CByte(0), p.NM(3))
    End Sub
End Class

''' <summary>
''' What the viewer's windows and dialogs take from Common while the string table is absent.
''' </summary>
Public Class ViewerSupportTests
    ''' <summary>
    ''' A missing string set as it is gets all files as its pattern; with the caller's own pattern
    ''' it stays as given.
    ''' </summary>
    <Fact>
    Public Sub FilterOfAMissingStringIsOneTheFileDialogTakes()
        Dim save As New DialogUtility.SaveFileDialogEX, open As New DialogUtility.OpenFileDialogEX
        save.Filter = UpgradeUtility.ResourcesGetString(3370)
        Assert.Equal(UpgradeUtility.ResourcesGetString(3370) & "|*.*", save.Filter)
        open.Filter = UpgradeUtility.ResourcesGetFilter(3370) & "|*.atr"
        Assert.Equal(UpgradeUtility.ResourcesGetString(3370) & "|*.atr", open.Filter)
    End Sub

    ''' <summary>
    ''' The printer's paper named A4 is of kind A4 where the printer lists it as a custom size (CUPS
    ''' under Mono), and its printable width is given in millimetres.
    ''' </summary>
    <Fact>
    Public Sub PaperNamedA4IsA4WithItsWidthInMillimetres()
        Dim printer As New Printer2008
        Dim papers() As Drawing.Printing.PaperSize = Nothing
        printer.SetPaperCollection(papers)
        printer.PaperSize = papers.First(Function(p) p.PaperName = "A4")
        Assert.Equal(Drawing.Printing.PaperKind.A4, printer.PaperSize.Kind)
        Assert.InRange(printer.GetDeviceCapsP(4), 150, 210)
    End Sub

    <Fact>
    Public Sub ShellExecuteTakesNoParametersAsTheHelpMenuPassesThem()
        Dim script = IO.Path.Combine(IO.Path.GetTempPath(), "open_" & Guid.NewGuid().ToString("N") & ".sh")
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Assert.True(Declare_System.ShellExecute(0, "open", script, Nothing, Nothing, 1) > 32)
    End Sub

    ''' <summary>
    ''' A form's top offset takes its height outside the client area (title bar and borders), the
    ''' left offset its width outside it, each with the form margin of 8. XY4_setR keeps the centre
    ''' and gives the offset radius.
    ''' </summary>
    <Fact>
    Public Sub ClientOffsetsOfAFormAndOffsetCircleOutline()
        Using form As New Form With {.Size = New Size(300, 200)}
            Assert.Equal(form.Height - form.ClientSize.Height + 8, DialogUtility.GetTopInForm(form))
            Assert.Equal(form.Width - form.ClientSize.Width + 8, DialogUtility.GetLeftInForm(form))
        End Using
        Dim xyl(2) As Double, ang(1) As Double
        UpgradeUtility.XY4_setR(10, 20, 5, 1, xyl, ang)
        Assert.Equal(New Double() {10, 20, 4}, xyl)
    End Sub

    <Fact>
    Public Sub DrawingWindowHasAGraphicsCursor()
        Using form As New HasTfdataGraphics
            Assert.NotNull(form.GCursor)
        End Using
    End Sub
End Class
