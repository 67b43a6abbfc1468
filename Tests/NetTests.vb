Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports Xunit
Imports net

''' <summary>
''' The net editor's jobs: each format's netlist converted through ConvertPortal to the
''' intermediate file, FormatCheck's detection, the send file, the editor's start, and the
''' converter's jobs through their dialogs. Message boxes the code shows are closed and kept in
''' Shown, and file dialogs are answered from Answers, so no test waits on one.
''' </summary>
Public Class NetTests
    Implements IDisposable
    Private Shared ReadOnly Shown As New List(Of String)
    Private Shared WithEvents Closer As Timer

    Shared Sub New()
        Common.PathUtility.DirectorySetting()
        ConvertPortal.Format_Initialize()
        Closer = New Timer With {.Interval = 100}
    End Sub

    ''' <summary>Message boxes are closed only while a test of this class runs.</summary>
    Public Sub New()
        Answers.Clear()
        Closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
    End Sub

    ''' <summary>Names typed into the next file dialogs (Nothing keeps the proposed name), and the
    ''' folder each answered dialog started in.</summary>
    Private Shared ReadOnly Answers As New Queue(Of String)
    Private Shared ReadOnly Folders As New List(Of String)
    Private Shared ReadOnly Typed As New Dictionary(Of Form, Tuple(Of Date, String))

    Private Shared Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f In Typed.Keys.Where(Function(x) Not x.Visible).ToList()
            Typed.Remove(f)
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Shown.Add(f.Text)
                f.Close()
            ElseIf f.Visible AndAlso TypeOf Field(f, "owner") Is FileDialog Then
                ' Mono's dialog: once settled, the name goes into its name box and its open/save
                ' button is clicked, again while it stays open; with no name queued it is cancelled.
                Dim dlg = CType(Field(f, "owner"), FileDialog)
                If Not Typed.ContainsKey(f) Then
                    If Answers.Count = 0 Then f.BeginInvoke(New Action(AddressOf CType(Field(dlg, "cancelButton"), Button).PerformClick)) : Continue For
                    Typed(f) = Tuple.Create(Now, Answers.Dequeue()) : Folders.Add(dlg.InitialDirectory)
                ElseIf (Now - Typed(f).Item1).TotalMilliseconds >= 500 Then
                    Typed(f) = Tuple.Create(Now, Typed(f).Item2)
                    If Typed(f).Item2 IsNot Nothing Then CType(Field(dlg, "fileNameComboBox"), Control).Text = Typed(f).Item2
                    Dim b = CType(Field(dlg, "openSaveButton"), Button)
                    f.BeginInvoke(New Action(AddressOf b.PerformClick))
                End If
            End If
        Next
    End Sub

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t = o.GetType()
        While t IsNot Nothing
            Dim fi = t.GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    Private Shared Function DataFile(ByVal index As Integer, <CallerFilePath> Optional ByVal here As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(here), "Data", "net", index.ToString("00") & ".txt")
    End Function

    Private Shared Function TempFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim f = Path.Combine(Path.GetTempPath(), name)
        File.WriteAllLines(f, lines)
        Return f
    End Function

    ''' <summary>Each format's reader writes the header line and one "signal ref pin" line a pin.</summary>
    <Theory>
    <InlineData(0, "S0001 IC1 7|S0001 R2 2|VCC U6 4|VCC R1 2|VCC R2 1")>
    <InlineData(1, "S0001 IC3 C1|S0001 R2 1|S0002 Q1 1|S0003 U8 13|S0003 R4 2")>
    <InlineData(2, "1 CN2 47|1 IC118 2|VCC IC100 13|VCC R1 1")>
    <InlineData(3, "N0001 Q1 A6|N0001 R2 2|VCC R2 1|VCC R1 1|VCC IC2 7")>
    <InlineData(4, "S0001 Q1 C12|S0001 R2 2|VCC R1 1")>
    <InlineData(5, "S0001 IC5 2|S0001 R2 2|VCC R2 1|VCC IC3 7|VCC IC6 7")>
    <InlineData(6, "VCC P1A1 3|VCC U10 14|VCC R8P2 1|VCC C48 2|S0001 P1B1 14|S0001 U3 8")>
    <InlineData(7, "S0001 U19 20|S0001 R20 2|VCC R2 1|VCC R1 1|VCC R6 1|GND Q1 2")>
    <InlineData(8, "%104%1 C104 1|%104%1 R104 1|%105%1 C105 1")>
    <InlineData(9, "S0001 IC5 1|S0001 R2 2|VCC R2 1|VCC IC3 7|VCC IC7 7")>
    <InlineData(10, "***000001 U3 5|***000001 R2 2|VCC R2 1")>
    <InlineData(11, "***037021001 IC6 8|***037021001 IC2 5|VCC IC1 16")>
    <InlineData(12, "GND IC1 7|GND U1 7|Q0010001 IC1 5")>
    <InlineData(13, "+12V CD5 1|+12V P1 C31|+12V JP39 1|A01 U105 4|A01 U104 4")>
    <InlineData(14, "S0001 IC6 15|S0001 CN2 2|VCC IC5 1|VCC IC5 13|VCC ICF5 2")>
    <InlineData(15, "VCC U1 20|VCC U2 20|VCC U5 14|CLK U10 4|CLK U9 6")>
    <InlineData(16, "A$1N174 U9 26|A$1N174 U4 4|GND U6 25")>
    <InlineData(17, "VDD U2 14|VDD U6 14|S0001 U5 10|S0001 U3 7|XRINT1 X1 7")>
    <InlineData(18, "/SLCTIN JP16 2|/SLCTIN REF 30|GND C7 2|GND IC2 16|GND IC15 7")>
    <InlineData(19, "16OP R2 2|16OP SW1 7|VCC R1 1|VCC R2 1|GND R1 2|GND IC1 7")>
    <InlineData(20, "NET001 IC1 1|NET001 K5 1|NET001 K33 1|NET002 IC1 2|NET002 K1 1")>
    <InlineData(21, "S1000 U104 2|S1000 U101 51|S1000 U109 15|+VCC U104 20|+VCC F103 1")>
    <InlineData(22, "UN1 C1 2|UN1 C3 2|UN1 C9 1|VCC IC1 1|VCC R451 1")>
    <InlineData(23, "+5V F100 1|+5V J500 A32|ASOUT0D J310 4")>
    <InlineData(24, "VCC U1 2|VCC U2 2|GND U3 7|GND LCA1 1")>
    <InlineData(25, "VCC U1 2|VCC U2 2|VCC IC3 2|SIG01 IC3 7|SIG01 IC4 7")>
    <InlineData(26, "GND C3 1|P5V C2 2|SIGN188 C3 2")>
    <InlineData(27, "GND U1 2|GND U2 2|GND IC3 2|S1 IC3 7|S1 IC4 7")>
    <InlineData(28, "S0001 CN03 5|S0001 U07 7|S0002 U07 41")>
    <InlineData(29, "A0 IC1 6|A0 IC28 10|GND IC10 10|GND IC35 7|GND IC6 7")>
    <InlineData(30, "$$$1951 R52 2|$$$1951 U12 2|+5V C12 1|+5V U4 +VS")>
    <InlineData(31, "N1108317 SW1 3|N1108317 D4 ANODE|IORDY U1 62")>
    <InlineData(32, "N113039 D1 1|N113039 F1 2|GND R43 1")>
    <InlineData(33, "GND C40 1|GND IC11 V_0|S001 R18 2")>
    <InlineData(34, "#IC5_5 IC5 5|#IC5_5 C282 2|GND IC5 4")>
    <InlineData(35, "$$$10414 CN1 1|$$$10414 R9 1|+3.3V R10 1")>
    <InlineData(36, "S001 C16 1|S001 CN2 19|GND RM2 7")>
    <InlineData(37, "N00001 R125 1|N00001 IC101 103|N00002 CN1 15|N00002 R504 2")>
    <InlineData(38, "%104%1 C104 1|%104%1 R104 1|%105%1 C105 1")>
    <InlineData(39, "N0001 Q1 A6|N0001 R2 2|VCC R2 1|VCC R1 1|VCC IC2 7")>
    <InlineData(40, "SD0 IC7 18|SD0 J1 9|GND IC7 10")>
    <InlineData(41, "GND C1001 1|GND C1003 1|X00446 C1001 2")>
    <InlineData(42, "S1 CN11 1|S1 J16 46|COM1 CN11 2|COM1 J1 61|COM1 J1 62|COM1 J1 63")>
    <InlineData(43, "S0001 J1 1|S0001 P4 1|S0002 J2 1|S0002 P7 1|S0003 J3 1|S0003 P13 1|S0004 J4 1|S0004 P9 21|S0005 J5 1|S0005 P11 41|S0006 J6 1|S0006 P14 1|S0007 J7 1|S0007 P15 40|S0008 J8 1|S0008 P17 20|S0009 J9 1|S0009 P18 60|S0010 J10 1|S0010 P21 40|S0011 J11 1|S0011 P27 60|S0012 J12 1|S0012 P23 40|S0013 J13 1|S0013 P25 20|S0014 J14 1|S0014 P28 1|S0015 J15 1|S0015 P1 21|S0016 J16 1|S0016 P3 41")>
    <InlineData(44, "GND C1 2|GND C2 2|N$1 R6 2|N$1 R8 1")>
    <InlineData(45, "AD<0> IC1 D8|AD<0> R110 1|GND U1 7")>
    <InlineData(46, "S001 U1 5|S001 R3 2|S002 U2 3")>
    <InlineData(47, "A U3 1|S0001 R1 1|S0097 R1 2|VDD U2 7")>
    <InlineData(48, "SIG001 C3 2|SIG001 R1 2|5V Z2 2")>
    <InlineData(49, "S0001 U1 5|S0001 R203 1|S0001 U2 6|S0002 U3 11")>
    <InlineData(50, "S0002 U1 3|S0005 C1 1|S0006 C1 2|S0012 U1 1")>
    <InlineData(51, "S001 U1 1|S001 R1 2|GND C1 2")>
    <InlineData(52, "S001 R2 2|S001 SW1 7|GND CN1_B 14|GND IC12 1|GND IC6 3")>
    <InlineData(53, "GND C56 1|GND C103 1|VCC C103 2")>
    <InlineData(54, "S0001 CN03 5|S0001 U07 7|S0002 U07 41")>
    <InlineData(55, "GND P1 4|GND U1 5|/SDA R1 2")>
    <InlineData(56, "GND R1 4|GND CN1 2|GND U1 3|S0001 JP2 1|S0001 SW1 1")>
    <InlineData(57, "GND R1 1|GND U1 2|NET_2 R2 1")>
    <InlineData(58, "S1 IC1 7|S1 R2 2|VCC U6 4|VCC R1 2|VCC R2 1")>
    <InlineData(59, "S0001 IC1 7|S0001 R2 2|GND U6 4|GND R1 2|GND R2 1")>
    <InlineData(60, "+2.5Vref C64 1|+2.5Vref R126 2|+2.5Vref VR1 3|+5VD C1 1")>
    Public Sub ConvertsEachFormatToTheIntermediateFile(ByVal index As Integer, ByVal expected As String)
        Dim outFile = Path.Combine(Path.GetTempPath(), "net_conv_" & index & ".txt")
        NetDef.INFNAME = DataFile(index)
        Shown.Clear()
        ConvertPortal.ConvertFile(index, outFile)
        Dim lines = File.ReadAllLines(outFile, Common.FileUtility.Encode)
        Dim data, errors As Integer
        ConvertPortal.SetParamerter(index, data, errors)
        Assert.StartsWith("CADNES,", lines(0))
        Assert.Equal(expected.Split("|"c), lines.Skip(1).ToArray())
        Assert.Equal(lines.Length - 1, data)
        Assert.Equal(0, errors)
        Assert.Empty(Shown)
    End Sub

    ''' <summary>FormatCheck names the format from the file's lines, as EasyNetIn and tyukan use it.</summary>
    <Theory>
    <InlineData(0, 0)> <InlineData(1, 1)> <InlineData(2, 2)> <InlineData(3, 3)> <InlineData(4, 4)>
    <InlineData(5, 5)> <InlineData(6, 6)> <InlineData(7, 7)> <InlineData(8, 8)> <InlineData(9, 9)>
    <InlineData(10, 10)> <InlineData(11, 11)> <InlineData(12, 12)> <InlineData(13, 13)> <InlineData(14, 14)>
    <InlineData(15, 15)> <InlineData(16, 16)> <InlineData(18, 18)> <InlineData(19, 19)> <InlineData(20, 20)>
    <InlineData(21, 21)> <InlineData(22, 22)> <InlineData(23, 23)> <InlineData(24, 24)> <InlineData(25, 25)>
    <InlineData(26, 26)> <InlineData(27, 27)> <InlineData(28, 28)> <InlineData(29, 29)> <InlineData(30, 30)>
    <InlineData(31, 31)> <InlineData(32, 32)> <InlineData(33, 33)> <InlineData(34, 34)> <InlineData(36, 36)>
    <InlineData(37, 37)> <InlineData(38, 8)> <InlineData(39, 3)> <InlineData(40, 40)> <InlineData(41, 41)>
    <InlineData(44, 44)> <InlineData(45, 45)> <InlineData(46, 46)> <InlineData(48, 48)> <InlineData(49, 49)>
    <InlineData(50, 50)> <InlineData(51, 51)> <InlineData(52, 52)> <InlineData(53, 53)> <InlineData(54, 54)>
    <InlineData(55, 55)> <InlineData(56, 56)> <InlineData(57, 57)> <InlineData(58, 58)> <InlineData(59, 59)>
    <InlineData(60, 60)>
    Public Sub FormatCheckDetectsEachFormat(ByVal index As Integer, ByVal expected As Integer)
        Assert.Equal(expected, ConvertPortal.FormatCheck(DataFile(index)))
    End Sub

    ''' <summary>Rules that read on past the first line: D2CAD headers, the $NETS section, comments.</summary>
    <Theory>
    <InlineData(19, "# D2CAD Net List", "", "$CCF")>
    <InlineData(29, "# D2 CAD Net List", "$NET_LIST [MM] {")>
    <InlineData(47, "# D2 CAD Net List", "/* R1 */", "#define 1 S1", "#define 2 S2", "#define 3 S3", "#define 4 S4", "#define 5 S5")>
    <InlineData(17, "$NETS", "N1; U1^3 U2^4")>
    <InlineData(9, "$NETS", "N1; U1.3 U2.4")>
    <InlineData(20, "$NETS", "N1: U1-3")>
    <InlineData(11, "/* made by", "   hand */", "NETLIST,4")>
    <InlineData(11, "/* made by hand */", "NETLIST,4")>
    Public Sub FormatCheckReadsOnWhereTheFirstLineIsNotEnough(ByVal expected As Integer, ByVal ParamArray lines() As String)
        Assert.Equal(expected, ConvertPortal.FormatCheck(TempFile("net_check.txt", lines)))
    End Sub

    <Fact>
    Public Sub FormatCheckGivesUpWithAMessageOnAnUnknownFile()
        Shown.Clear()
        Assert.Equal(99, ConvertPortal.FormatCheck(TempFile("net_unknown.txt", "hello")))
        Assert.Single(Shown)
    End Sub

    ''' <summary>
    ''' EasyNetIn's steps after its file dialog: the detected format converted, checked into the
    ''' ".CNV2" file and read back as net records from index 1.
    ''' </summary>
    <Fact>
    Public Sub EasyNetInStepsLoadTheNetRecords()
        Dim fine = Path.Combine(Path.GetTempPath(), "net_easy.CNV")
        NetDef.INFNAME = DataFile(0)
        NetDef.Sig_Len(0) = 31 : NetDef.Sig_Len(1) = 15 : NetDef.Sig_Len(2) = 7
        NetDef.CSYS.Initialize()
        Dim format = ConvertPortal.FormatCheck(NetDef.INFNAME)
        ConvertPortal.ConvertFile(format, fine)
        Dim errors As Integer
        ConvertPortal.ConvertCheck(fine, errors)
        Dim nets = ConvertPortal.GetNetData(fine & "2")
        Assert.Equal(0, errors)
        Assert.Equal({"S0001 IC1 7", "S0001 R2 2", "VCC U6 4", "VCC R1 2", "VCC R2 1"},
                     nets.Skip(1).Select(Function(n) n.Sig & " " & n.Ref & " " & n.Tan).ToArray())
    End Sub

    ''' <summary>
    ''' sousin turns the intermediate file into the send file (.CNV) and its check list (.LST), as
    ''' tyukan starts it (Autoflg 1); a signal name longer than Sig_Len(0) gets an S_ER_ name.
    ''' </summary>
    <Fact>
    Public Sub SousinWritesTheSendFileAndItsList()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "net_send")).FullName
        Dim tmp = Path.Combine(dir, "BOARD.TMP")
        File.WriteAllLines(tmp, {"CADNES,COMPUTER VISION netlist", "S0001 IC1 7", "S0001 R2 2", "VCC U6 4", "A_VERY_LONG_SIGNAL_NAME R3 1"})
        NetDef.CSYS.Initialize()
        NetDef.CSYS.Vcc(0) = "VCC"
        NetDef.Sig_Len(0) = 8 : NetDef.Sig_Len(1) = 15 : NetDef.Sig_Len(2) = 7
        NetDef.Npara.SigZerolen = 3
        NetDef.Autoflg = 1
        NetDef.Tmp = tmp
        Shown.Clear()
        Using f As New sousin
            f.Show()
            f.Close()
        End Using
        Assert.Equal({"CADNES,CNVNET", "S0001 IC1 7", "S0001 R2 2", "VCC U6 4", "S_ER_001 R3 1"}, File.ReadAllLines(Path.Combine(dir, "BOARD.CNV")))
        Assert.Equal({"CADNES CHECK LIST", "S0001 S0001", "VCC VCC", "A_VERY_LONG_SIGNAL_NAME S_ER_001"}, File.ReadAllLines(Path.Combine(dir, "BOARD.LST")))
    End Sub

    ''' <summary>
    ''' The editor starts as the viewer starts it: the board saved as TEMP_DIR's DUMMY.PCB and
    ''' netinter.txt in PUT_DIR naming it, with the lines CMAIN_TO_NET writes.
    ''' </summary>
    <Fact>
    Public Sub NetEditorStartsFromTheViewersNetinter()
        Dim f = StartEditor()
        Assert.Equal(Board, DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
        Assert.Equal(" 0", f.L0.Text)
        f.Dispose()
        Assert.Empty(Shown)
    End Sub

    Private Shared ReadOnly Board As String = Common.PathUtility.TEMP_DIR & "DUMMY.PCB"

    ''' <summary>
    ''' The program's code reaches the main window through its default instance. Closing it is
    ''' the program's exit (End), so the tests dispose the window without closing.
    ''' </summary>
    Private Shared Function StartEditor() As Netmain
        DataSetLibrary.DataSet.ActiveBaseFile.Tfix.Save(Board)
        DataSetLibrary.DataSet.ActiveBaseFile.PLayer.Save(Board)
        DataSetLibrary.DataSet.ActiveBaseFile.Pcnv.Save(Board)
        File.WriteAllLines(Common.PathUtility.PUT_DIR & "netinter.txt", {Board, "0", Board, "0", "0", "0"}, Common.FileUtility.Encode)
        Shown.Clear()
        Dim f = net.My.MyProject.Forms.Netmain
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' The net input/output panel (Cmd2(4), enabled for the models with the converter) opens over
    ''' the grid; its net input (Cmd2(5)) loads the chosen netlist and writes the board's .NDT
    ''' (date and netlist name) beside the board, in the board path's own case. A signal starting
    ''' with a power prefix gets the power type.
    ''' </summary>
    <Fact>
    Public Sub NetInputThroughThePanelLoadsTheGridAndWritesTheNdt()
        Dim f = StartEditor()
        Try
            File.Delete(Path.ChangeExtension(Board, "NDT"))
            NetDef.CSYS.Vcc(0) = "VCC"
            f.Cmd2(4).Enabled = True
            f.Cmd2(4).PerformClick()
            Assert.Equal(0, f.Controls.GetChildIndex(f.FINOUT))
            Answers.Enqueue(DataFile(0))
            f.Cmd2(5).PerformClick()
            Assert.Equal(" 5", f.L0.Text)
            Assert.Equal({0, 0, 1, 1, 1}, NetDef.ONet.Skip(1).Take(5).Select(Function(n) CInt(n.STYP)).ToArray())
            Assert.Equal(DataFile(0), File.ReadAllLines(Path.ChangeExtension(Board, "NDT"))(1))
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The manual conversion (tyukan): the open dialog starts in the last input's folder, and the
    ''' intermediate file it proposes is the input's name with .TMP in NET_DIR.
    ''' </summary>
    <Fact>
    Public Sub ManualConversionWritesTheIntermediateFileInTheNetFolder()
        Dim outFile = Common.PathUtility.NET_DIR & "00.TMP"
        File.Delete(outFile)
        NetDef.INFNAME = DataFile(1)
        NetDef.tp = 0
        Folders.Clear()
        Shown.Clear()
        Answers.Enqueue(DataFile(0)) : Answers.Enqueue(Nothing)
        Using f As New tyukan
            f.Show()
            Dim t0 = Now
            While Not f.F3D1.Visible AndAlso (Now - t0).TotalSeconds < 30
                Application.DoEvents()
            End While
            f._Cmd1_0.PerformClick()
        End Using
        Assert.Equal(Path.GetDirectoryName(DataFile(0)) & Path.DirectorySeparatorChar, Folders(0))
        Assert.Equal({"S0001 IC1 7", "S0001 R2 2", "VCC U6 4", "VCC R1 2", "VCC R2 1"}, File.ReadAllLines(outFile).Skip(1).ToArray())
        Assert.Empty(Shown)
    End Sub

    ''' <summary>
    ''' The send file from its own menu (sousin, Autoflg 0): the .CNV chosen in the dialog, with its
    ''' check list beside it.
    ''' </summary>
    <Fact>
    Public Sub SendFileFromItsOwnMenuWritesItsListBesideIt()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "net_own_send")).FullName
        Dim tmp = Path.Combine(dir, "BOARD.TMP")
        File.WriteAllLines(tmp, {"CADNES,COMPUTER VISION netlist", "S0001 IC1 7", "VCC U6 4"})
        File.Delete(Path.Combine(dir, "BOARD.CNV")) : File.Delete(Path.Combine(dir, "BOARD.LST"))
        NetDef.CSYS.Initialize()
        NetDef.CSYS.Vcc(0) = "VCC"
        NetDef.Sig_Len(0) = 8 : NetDef.Sig_Len(1) = 15 : NetDef.Sig_Len(2) = 7
        NetDef.Autoflg = 0
        NetDef.Tmp = tmp
        Answers.Enqueue(Nothing)
        Using f As New sousin
            f.Show()
            f._Cmd9_0.PerformClick()
            f._Cmd4_0.PerformClick()
            f.Close()
        End Using
        Assert.Equal({"CADNES,CNVNET", "S0001 IC1 7", "VCC U6 4"}, File.ReadAllLines(Path.Combine(dir, "BOARD.CNV")))
        Assert.Equal({"CADNES CHECK LIST", "S0001 S0001", "VCC VCC"}, File.ReadAllLines(Path.Combine(dir, "BOARD.LST")))
    End Sub

    ''' <summary>
    ''' The signal-name job (cadnes' Sf menu) on the send file: the output it proposes and the check
    ''' list sit in the send file's folder, and the dialog that changes the list starts there.
    ''' </summary>
    <Fact>
    Public Sub SignalNameJobKeepsItsFilesInTheSendFilesFolder()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "net.sig")).FullName & Path.DirectorySeparatorChar
        File.WriteAllLines(dir & "BOARD", {"CADNES,CNVNET", "S0001 IC1 7"})
        File.WriteAllLines(dir & "OTHER.LST", {"CADNES CHECK LIST"})
        File.Delete(dir & "CADNET.NET")
        Folders.Clear()
        Answers.Enqueue(dir & "OTHER.LST")
        Using f As New cadnes
            f.Show()
            NetDef.Cnv = dir & "BOARD"
            f.Sf.PerformClick()
            f._Cmd13_0.PerformClick()
            Assert.Equal(dir & "CADNET.NET", f._Opt11_0.Text)
            f._Cmd3_0.PerformClick()
            Assert.Equal(dir & "BOARD.LST", NetDef.LISTNAME)
            f._Cmd12_2.PerformClick()
        End Using
        Assert.Equal(dir & "OTHER.LST", NetDef.LISTNAME)
        Assert.Equal({dir}, Folders)
    End Sub

    ''' <summary>The line-end job (cadnes' Fl menu) proposes the input's name with .NET in NET_DIR and
    ''' writes the input's lines there, the last one too when no line end follows it.</summary>
    <Fact>
    Public Sub LineEndJobProposesTheInputsNameInTheNetFolder()
        File.Delete(Common.PathUtility.NET_DIR & "00.NET")
        Answers.Enqueue(DataFile(0)) : Answers.Enqueue(Nothing)
        Using f As New cadnes
            f.Show()
            f._Lftocrfr_0.PerformClick()
            Assert.Equal(Common.PathUtility.NET_DIR & "00.NET", f._Label1_1.Text)
            f._Label1_0.Text = DataFile(4)
            f._d_0.PerformClick()
        End Using
        Assert.Equal(File.ReadAllLines(DataFile(4)), File.ReadAllLines(Common.PathUtility.NET_DIR & "00.NET"))
    End Sub
End Class
