' Imports an ODB++-layout job directory into the active board and saves the import settings.
' ReadMain goes through the chosen step's folders in a fixed order: EDA data, then the netlist,
' profile, signal layers, drill, rout and component layers, each only when its checkbox is set.
' The read helpers fill shared arrays (CmpData, TopData, NetData, PointData and others), and each
' array keeps its entry count in element 0. After components are placed, ReadMain builds nets with
' either MakeNet or NetSet, and NetSet links netlist points to component pins by position.
' ParaWrite stores the checkbox choices and the layer, drill and rout tables as numbered records.
Imports System.IO
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns 0 on success and -1 on any failure. A read failure shows a message box and stops at
    ''' once; a runtime error jumps to RET, which clears the status text. The progress bar is scaled
    ''' to 10000, and each section that is skipped adds its share directly so later sections stay in
    ''' step.
    ''' </summary>
    Private Function ReadMain(ByVal FName As String) As Integer
        On Error GoTo RET
        Dim I As Integer
        Dim j As Integer
        Dim k As Integer
        Dim mk As Short
        Dim mk2 As Integer
        NO_BETA = Not chkNB.Checked 'BETA GERBER
        ' FName must be the job's root directory; the step path SelectStep is added to it below.
        If FName.Length = 0 Then Return -1
        If Directory.Exists(FName) = False Then Return -1

        MessageTxt.Text = UpgradeUtility.ResourcesGetString(10003) '            Figure data input
        Progress.Maximum = 10000
        Progress.Minimum = 0
        Progress.Step = 1
        Progress.Value = 0
        PGsV = 0

        ' Set before any of the reads below, so the addition mode is in effect for all of them.
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt.SetCmdAdd()   'Change Mode to Addition

        ' ReDim without Preserve leaves a single default element, so the count held in element 0
        ' of each array starts at 0 for this import.
        ReDim CmpData(0)
        ReDim TopData(0)
        ReDim CmpData2(0)
        ReDim TopData2(0)
        ReDim NetData(0)

        CmpPadCnt = 0
        ' The component pad buffer starts empty with room for indices 0 to 100.
        CmpPadMax = 100
        ReDim CmpPad(CmpPadMax)

        'CompLayerAttribute
        If CompCB.Checked = True Then
            ' Picks the component layer for each side from the attribute-9 layers: a name
            ' containing "TOP" goes to slot 0 and any other name to slot 1. If only one side is
            ' found, the next two lines copy it to the other side. For example, a single non-TOP
            ' attribute-9 layer with Lno 7 gives 7 in both slots.
            CmpLayer(0) = 0
            CmpLayer(1) = 0
            For I = 0 To LayerCnt - 1
                If LayerData(I).Attr = 9 Then
                    If InStr(LayerData(I).Name, "TOP") > 0 Then
                        CmpLayer(0) = LayerData(I).Lno
                    Else
                        CmpLayer(1) = LayerData(I).Lno
                    End If
                End If
            Next I
            If CmpLayer(0) = 0 Then CmpLayer(0) = CmpLayer(1)
            If CmpLayer(1) = 0 Then CmpLayer(1) = CmpLayer(0)
        End If

        Dim Pname As String = FName & "\steps\" & SelectStep & "\eda\data"
        ' EDA data is mandatory and read first; package, pin and net tables from it are used by
        ' the component and net steps further down.
        If EdaRead(Pname) < 0 Then
            MsgBox("EDA data" + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
            Return -1
        End If

        PgsSGet(3, 0, 0)

        If NetCb.Checked = True Then
            Pname = FName & "\steps\" & SelectStep & "\netlists\cadnet\netlist"
            PgsSGet(0, 0, 500)            '                          PROGRESS
            If NetlistRead(Pname) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9726), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                Return -1
            End If
        Else
            Progress.Value += 500
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If BoardCB.Checked = True Then
            j = 0
            With GaikeiSouNameCmb
                ' The profile's target layer number is the ":"-separated field StrSep returns. A
                ' non-numeric field raises a conversion error here, which sends control to RET. An
                ' empty field leaves j at 0, which is rejected just below.
                Dim S = Common_Module.StrSep(.Text, ":", 1)
                If S.Length > 0 Then j = S

            End With
            If j = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9727), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                Return -1
            End If

            Pname = FName & "\steps\" & SelectStep & "\profile"
            PgsSGet(0, 0, 500)            '                          PROGRESS
            If FeatureRead(Pname, j, 0) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9728), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                Return -1
            End If
        Else
            Progress.Value += 500
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If LayerCB.Checked = True Then
            j = 0
            For I = 0 To LayerCnt - 1
                ' Only flagged layers with a non-negative attribute are read here; attribute 9
                ' marks component layers, which are handled in the component section instead.
                If LayerData(I).Flg <> 0 AndAlso LayerData(I).Attr >= 0 And LayerData(I).Attr <> 9 Then
                    j += 1
                End If
            Next I
            ' The first loop counts the layers that will be read, so PgsSGet can divide the
            ' 3000-step share among them.
            PgsSGet(0, j, 3000)        '                          PROGRESS
            For I = 0 To LayerCnt - 1
                If LayerData(I).Flg <> 0 AndAlso LayerData(I).Attr >= 0 And LayerData(I).Attr <> 9 Then
                    Pname = FName & "\steps\" & SelectStep & "\layers\" & Trim(LayerData(I).Name) & "\features"
                    If FeatureRead(Pname, LayerData(I).Lno, 0) < 0 Then
                        MsgBox(Trim(LayerData(I).Name) + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                        Return -1
                    End If
                End If
            Next I
        Else
            Progress.Value += 3000
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If DrillCb.Checked = True Then
            j = 0
            For I = 0 To DrillCnt - 1
                If DrillData(I).Flg <> 0 Then
                    j += 1
                End If
            Next I
            PgsSGet(0, j, 500)        '                          PROGRESS
            For I = 0 To DrillCnt - 1
                If DrillData(I).Flg <> 0 Then
                    Pname = FName & "\steps\" & SelectStep & "\layers\" & Trim(DrillData(I).Name) & "\features"
                    k = 0
                    mk2 = 0
                    ' k becomes the drill's start layer Lno only if that number appears among Pcnv
                    ' entries 1 to Pcnv(0).PNo-1; otherwise it stays 0. The next loop does the
                    ' same for the end layer Lno2.
                    For j = 1 To FileLyoutModule.Pcnv(0).PNo - 1
                        If FileLyoutModule.Pcnv(j).PNo = DrillData(I).Lno Then
                            k = FileLyoutModule.Pcnv(j).PNo
                            Exit For
                        End If
                    Next j
                    For j = 1 To FileLyoutModule.Pcnv(0).PNo - 1
                        If FileLyoutModule.Pcnv(j).PNo = DrillData(I).Lno2 Then
                            mk2 = FileLyoutModule.Pcnv(j).PNo
                            Exit For
                        End If
                    Next j
                    ' Clamps the end layer to PL_TBL(0).PNo-1. For example, a table count of 5
                    ' limits mk2 to 4.
                    If BoadFileModule.PL_TBL(0).PNo - 1 < mk2 Then mk2 = BoadFileModule.PL_TBL(0).PNo - 1
                    If FeatureRead(Pname, k, mk2) < 0 Then
                        MsgBox(Trim(DrillData(I).Name) + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                        Return -1
                    End If
                End If
            Next I
        Else
            Progress.Value += 500
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If RoutCB.Checked = True Then
            j = 0
            For I = 0 To RoutCnt - 1
                If RoutData(I).Flg <> 0 Then
                    j += 1
                End If
            Next I
            PgsSGet(0, j, 500)        '                          PROGRESS
            For I = 0 To RoutCnt - 1
                If RoutData(I).Flg <> 0 Then
                    Pname = FName & "\steps\" & SelectStep & "\layers\" & Trim(RoutData(I).Name) & "\features"
                    ' Rout features go to the rout number Rno rather than to a layer number, and
                    ' no second layer is passed.
                    mk = RoutData(I).Rno
                    If FeatureRead(Pname, mk, 0) < 0 Then
                        MsgBox(Trim(RoutData(I).Name) + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                        Return -1
                    End If
                End If
            Next I
        Else
            Progress.Value += 500
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If CompCB.Checked = True Then
            ' CompPlnCmb selects the sides: index 0 reads both, 1 reads top only, 2 reads bottom
            ' only and 3 reads neither, because top needs an index below 2 and bottom needs an
            ' even index. A side is also skipped when its component layer is 0.
            If CompPlnCmb.SelectedIndex < 2 And CmpLayer(0) > 0 Then
                Pname = FName & "\steps\" & SelectStep & "\layers\comp_+_top"
                If Directory.Exists(Pname) = True Then
                    Dim F = Pname & "\components"
                    ' A missing components file inside an existing folder is passed over silently.
                    ' Only a missing folder produces a warning, and even then the import
                    ' continues.
                    If IO.File.Exists(F) = True Then
                        PgsSGet(0, 0, 500)            '                          PROGRESS
                        If ComponentsRead(Pname) < 0 Then
                            MsgBox("comp_+_top" + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                            Return -1
                        End If
                    End If
                Else
                    MsgBox(UpgradeUtility.ResourcesGetString(9729), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                End If
            Else
                Progress.Value += 500
            End If
            If CompPlnCmb.SelectedIndex Mod 2 = 0 And CmpLayer(1) > 0 Then
                Pname = FName & "\steps\" & SelectStep & "\layers\comp_+_bot"
                If Directory.Exists(Pname) = True Then
                    Dim F = Pname & "\components"
                    If IO.File.Exists(F) = True Then
                        PgsSGet(0, 0, 500)            '                          PROGRESS
                        If ComponentsRead(Pname) < 0 Then
                            MsgBox("comp_+_bot" + UpgradeUtility.ResourcesGetString(9725), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                            Return -1
                        End If
                    End If
                Else
                    MsgBox(UpgradeUtility.ResourcesGetString(9730), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                End If
            Else
                Progress.Value += 500
            End If
            ' Finds the smallest R0 among DC_TBL entries 1 to DC_TBL(0).cd with typ 0, and jx
            ' keeps that entry's cd. If there is no such entry, jx stays 0. jx is then passed to
            ' every PkgPut call.
            If CmpData(0).ID > 0 Or CmpData2(0).ID > 0 Then
                Dim jx As Short = 0
                Dim vx As Double = 9999
                With BoadFileModule.DC_TBL(0)
                    For j = 1 To .cd
                        With BoadFileModule.DC_TBL(j)
                            If .typ = 0 Then
                                If BoadFileModule.DC_TBL(j).R0 < vx Then
                                    vx = BoadFileModule.DC_TBL(j).R0
                                    jx = BoadFileModule.DC_TBL(j).cd
                                End If
                            End If
                        End With
                    Next j
                End With

                ' Packages are placed once for each flagged attribute-9 layer. A layer whose name
                ' contains "TOP" places CmpData with side 0; any other such layer places CmpData2
                ' with side 1. The same plane and layer conditions as the reads above still apply.
                For I = 0 To LayerCnt - 1
                    If LayerData(I).Flg <> 0 AndAlso LayerData(I).Attr = 9 Then
                        If InStr(LayerData(I).Name, "TOP") > 0 Then
                            If CmpData(0).ID > 0 And CompPlnCmb.SelectedIndex < 2 And CmpLayer(0) > 0 Then
                                For j = 1 To CmpData(0).ID
                                    If PkgPut(CmpData(j).PkgID, CmpData(j).X, CmpData(j).Y, CmpData(j).Ang, CmpData(j).Mr, CmpData(j).Name, 0, jx) < 0 Then
                                        MsgBox("Package ID: " & CmpData(j).ID & UpgradeUtility.ResourcesGetString(9731), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                                        Return -1
                                    End If
                                Next j
                            End If
                        Else
                            If CmpData2(0).ID > 0 And CompPlnCmb.SelectedIndex Mod 2 = 0 And CmpLayer(1) > 0 Then
                                For j = 1 To CmpData2(0).ID
                                    If PkgPut(CmpData2(j).PkgID, CmpData2(j).X, CmpData2(j).Y, CmpData2(j).Ang, CmpData2(j).Mr, CmpData2(j).Name, 1, jx) < 0 Then
                                        MsgBox("Package ID: " & CmpData2(j).ID & UpgradeUtility.ResourcesGetString(9731), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                                        Return -1
                                    End If
                                Next j
                            End If
                        End If
                    End If
                Next I
                Progress.Value += 500
                PgsSGet(3, 0, 0)            '                          PROGRESS
                ' PkgChg2 runs only after all packages are placed and only when components exist;
                ' its 500-step share is counted around it.
                PkgChg2()
                Progress.Value += 500
                PgsSGet(3, 0, 0)            '                          PROGRESS
            Else
                Progress.Value += 1000
                PgsSGet(3, 0, 0)            '                          PROGRESS
            End If
        Else
            Progress.Value += 1500
        End If
        PgsSGet(3, 0, 0)            '                          PROGRESS

        If NetCb.Checked = True Then
            ' When the netlist file supplied no nets, MakeNet builds them; otherwise NetSet links
            ' the read nets to the placed component pins. Either one failing fails the whole
            ' import.
            If NetData(0).ID = 0 Then
                If MakeNet() < 0 Then
                    Return -1
                End If
            Else
                If NetSet() < 0 Then
                    Return -1
                End If
            End If
            Progress.Value += 500
        Else
            Progress.Value += 500
        End If
        Progress.Value = 10000
        PgsSGet(3, 0, 0)            '                          PROGRESS
        ' Holds the completed progress bar visible for one second before the status text is
        ' cleared.
        Declare_System.Sleep(1000)
        MessageTxt.Text = ""
        Return 0
RET:
        MessageTxt.Text = ""
        Return -1
    End Function

    ''' <summary>
    ''' Returns 0 without adding anything when there are no nets, no points, or no components on
    ''' either side. Because the error handler uses Resume Next, a runtime error skips only the
    ''' failing statement and the loops keep running.
    ''' </summary>
    Private Function NetSet() As Integer
        On Error GoTo RET
        Dim S As NETPARA_MODULE.NETPARA
        Dim I As Integer
        Dim K As Integer
        Dim j As Integer
        Dim n As Integer
        Dim cmpNo As Integer
        If NetData(0).ID <= 0 Or PointData(0).ID <= 0 Then Return 0
        If CmpData(0).ID <= 0 And CmpData2(0).ID <= 0 Then Return 0

        ' Nets named "$NONE$" are skipped. For each remaining net, each point of kind 0 with the
        ' same ID is handled, so one net can add several entries.
        For K = 1 To NetData(0).ID
            If NetData(K).Name = "$NONE$" Then GoTo NextK
            For I = 1 To PointData(0).ID
                If NetData(K).ID <> PointData(I).ID Or PointData(I).Kind <> 0 Then
                    GoTo NextI
                End If
                Dim smdFlag As Boolean  'Smd Flag
                ' A point size of -1 marks an SMD pad. Such a pad gets a layer number in TSYU,
                ' while through-hole pins get 0.
                If PointData(I).Size = -1 Then 'SMD
                    smdFlag = True
                Else
                    smdFlag = False
                End If

                S.Initialize()
                S.SFLG = 1
                S.SIG_String = NetData(K).Name
                Dim pxFlag = 0
                ' Side 0 or 2 is matched against top pins and components; any other side is
                ' matched against the bottom arrays TopData2 and CmpData2.
                If PointData(I).Side = 0 Or PointData(I).Side = 2 Then
                    For j = 1 To TopData(0).PinNo
                        ' A pin matches when both coordinates differ by less than 0.1. For
                        ' example, point (10.00, 5.00) and pin (10.05, 4.97) differ by 0.05 and
                        ' 0.03, so they match; the first matching pin wins.
                        If System.Math.Abs(PointData(I).X - TopData(j).X) < 0.1 And Math.Abs(PointData(I).Y - TopData(j).Y) < 0.1 Then
                            pxFlag = 1
                            For n = 1 To CmpData(0).ID
                                If CmpData(n).ID = TopData(j).CmpID Then
                                    S.ref_String = CmpData(n).Name
                                    cmpNo = n
                                    Exit For
                                End If
                            Next n
                            ' When the loop ends without Exit For, n is the count plus 1; with 3
                            ' components and no ID match, n is 4. The point is then dropped.
                            If n > CmpData(0).ID Then
                                pxFlag = 0
                                Exit For
                            End If
                            S.X = PointData(I).X
                            S.Y = PointData(I).Y
                            ' Looks up the pin's name by the component's package ID and pin
                            ' number. If nothing matches, TAN_String keeps whatever S.Initialize
                            ' set.
                            For n = 0 To PinCnt - 1
                                If CmpData(cmpNo).PkgID = PinTbl(n).cmpid And TopData(j).PinNo = PinTbl(n).pinid Then
                                    S.TAN_String = PinTbl(n).Name
                                    Exit For
                                End If
                            Next
                            If smdFlag = False Then
                                S.TSYU = 0
                            Else
                                ' For top-side SMD pads, TSYU is taken from the first layer in
                                ' LayerData order with attribute 0 or 1.
                                For n = 0 To LayerCnt - 1
                                    If LayerData(n).Attr = 0 Or LayerData(n).Attr = 1 Then
                                        S.TSYU = CByte(LayerData(n).Lno)
                                        Exit For
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next j
                Else
                    For j = 1 To TopData2(0).PinNo
                        If System.Math.Abs(PointData(I).X - TopData2(j).X) < 0.1 And Math.Abs(PointData(I).Y - TopData2(j).Y) < 0.1 Then
                            pxFlag = 1
                            For n = 1 To CmpData2(0).ID
                                If CmpData2(n).ID = TopData2(j).CmpID Then
                                    S.ref_String = CmpData2(n).Name
                                    cmpNo = n
                                    Exit For
                                End If
                            Next n
                            If n > CmpData2(0).ID Then
                                pxFlag = 0
                                Exit For
                            End If
                            S.X = PointData(I).X
                            S.Y = PointData(I).Y
                            For n = 0 To PinCnt - 1
                                If CmpData2(cmpNo).PkgID = PinTbl(n).cmpid And TopData2(j).PinNo = PinTbl(n).pinid Then
                                    S.TAN_String = PinTbl(n).Name
                                    Exit For
                                End If
                            Next
                            If smdFlag = False Then
                                S.TSYU = 0
                            Else
                                ' The bottom side searches backwards, so TSYU is taken from the
                                ' last layer with attribute 0 or 1.
                                For n = LayerCnt - 1 To 0 Step -1
                                    If LayerData(n).Attr = 0 Or LayerData(n).Attr = 1 Then
                                        S.TSYU = CByte(LayerData(n).Lno)
                                        Exit For
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next j
                End If
                If pxFlag > 0 Then
                    ' An entry is added only when SearchSRT does not already find an equal one, so
                    ' duplicates from repeated points are kept out.
                    If DirectCast(DataSetLibrary.DataSet.ActiveBoardFile().Nets, NetsCollection).SearchSRT(S) = False Then
                        DataSetLibrary.DataSet.ActiveBoardFile().Nets.Add(S)
                    End If
                End If
NextI:
            Next I
NextK:
        Next K
        Return 0
RET:
        Resume Next
    End Function

    ''' <summary>
    ''' Record 1 is a header, records 2 to LayerCnt+1 hold layers, and drills and routs follow. For
    ''' example, with 4 layers and 2 drills, layers use records 2 to 5, drills use 6 and 7, and
    ''' routs start at 8. Any error returns -1.
    ''' </summary>
    Private Function ParaWrite(ByVal FName As String) As Integer
        Dim hiL As Short
        Dim ktj As String
        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim F As New FileAccessor
        On Error GoTo RET
        ODBRec.Initialize()
        F.Open(FName)
        ' Builds the header string from one digit per checkbox in the order component, layer,
        ' drill, rout, net, board, followed by the plane index. For example, component and layer
        ' checked with plane index 0 gives "1100000".
        If CompCB.Checked = True Then hiL = 1 Else hiL = 0
        ktj = CStr(hiL)
        If LayerCB.Checked = True Then hiL = 1 Else hiL = 0
        ktj &= CStr(hiL)
        If DrillCb.Checked = True Then hiL = 1 Else hiL = 0
        ktj &= CStr(hiL)
        If RoutCB.Checked = True Then hiL = 1 Else hiL = 0
        ktj &= CStr(hiL)
        If NetCb.Checked = True Then hiL = 1 Else hiL = 0
        ktj &= CStr(hiL)
        If BoardCB.Checked = True Then hiL = 1 Else hiL = 0
        ktj &= CStr(hiL)
        hiL = CompPlnCmb.SelectedIndex
        ktj &= CStr(hiL)
        j = 1
        With ODBRec
            ' Header slots 2 to 5 hold the layer, drill and rout counts and the profile layer
            ' number, which tell a reader how many records of each kind follow.
            .HSET(0) = 0
            .HSET(1) = 0
            .HSET(2) = LayerCnt
            .HSET(3) = DrillCnt
            .HSET(4) = RoutCnt
            .HSET(5) = GaikeiLayerNo
            .Name = ktj
            F.PutData(ODBRec, j)
        End With
        j += 1
        With ODBRec
            For i = 0 To LayerCnt - 1
                For k = 0 To 5
                    ' All six slots are cleared for each record, so fields a record does not set
                    ' are written as 0 and no value carries over from the previous record.
                    .HSET(k) = 0
                Next k
                .HSET(0) = LayerData(i).Flg
                .HSET(1) = LayerData(i).Attr
                .HSET(2) = LayerData(i).Lno
                .HSET(3) = LayerData(i).Poj
                .Name = LayerData(i).Name
                F.PutData(ODBRec, i + j)
            Next i
        End With
        j += LayerCnt
        With ODBRec
            For i = 0 To DrillCnt - 1
                For k = 0 To 5
                    .HSET(k) = 0
                Next k
                ' Drill and rout records leave slot 1 at 0 and store the start and end layers in
                ' slots 2 and 3.
                .HSET(0) = DrillData(i).Flg
                .HSET(2) = DrillData(i).Lno
                .HSET(3) = DrillData(i).Lno2
                .Name = DrillData(i).Name
                F.PutData(ODBRec, i + j)
            Next i
        End With
        j += DrillCnt
        With ODBRec
            For i = 0 To RoutCnt - 1
                For k = 0 To 5
                    .HSET(k) = 0
                Next k
                .HSET(0) = RoutData(i).Flg
                .HSET(2) = RoutData(i).Lno
                .HSET(3) = RoutData(i).Lno2
                .Name = RoutData(i).Name
                F.PutData(ODBRec, i + j)
            Next i
        End With
        F.Close()
        Return 0
RET:
        Return -1
    End Function
End Class
