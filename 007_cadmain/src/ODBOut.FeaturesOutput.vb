' Exports board layer data as one features text file per layer. FeaturesOut walks every active
' layer and reads the element records of each of its source sets, plus the shared tables at TF_IX
' indexes 270–273 from BoadFileModule. It hands each record, or the line and arc pieces expanded
' from it, to DataCnv, CompCnv or OutLineCnv, which append feature lines to drl and symbol names
' to com. Each emitted feature is also logged in FidData under a running FidId, with its source
' record index in BP. DrlCnv formats a single pad line.
Imports System.io
Imports cad_main有償版.DD_Data_MODULE
Imports cad_main有償版.Global_Data_MODULE
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common
Imports Common.Declare_Nclstd
Imports Common.UpgradeUtility

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form


#Region "    基板面"

#Region "   FEATURES作成"

    ''' <summary>
    ''' Any negative result from DataCnv or CompCnv, or any runtime error caught by the handler,
    ''' shows resource message 3591 and ends the whole export. Files of layers already finished stay
    ''' written; later layers are not produced. Vect, cnt, max, FidData, FidCnt and FidId are not
    ''' declared here and keep their values between records and layers.
    ''' </summary>
    Private Sub FeaturesOut()
        Dim i As Integer, j As Integer, fnm As Integer
        Dim k As Single, r As Boolean, k1 As Single
        Dim a As String, l As Integer, s As String
        Dim lno As Integer, d As Integer, e As Integer, m As Integer
        Dim drl As New ArrayList
        Dim com As New ArrayList
        Dim dtc As New ArrayList
        Dim per As Integer

        On Error GoTo DataErr

        drl.Clear()
        com.Clear()
        ' FidData starts with 101 slots (0–100). Before every new entry below, FidCnt > FidMax is
        ' checked and the array is grown by 100 with Preserve.
        FidMax = 100
        ReDim FidData(FidMax)

        ' Active layers are counted only to split 4000 progress units between them; for example, 3
        ' active layers give CInt(4000 / 3) = 1333 per layer.
        lno = 0
        For i = 1 To LayerData(0).Flg
            If LayerData(i).Flg <> 0 Then
                lno = lno + 1
            End If
        Next
        per = CInt(4000 / lno)


        For i = 1 To LayerData(0).Flg
            If LayerData(i).Flg <> 0 Then
                ' FidId numbers the features of one layer from 0. Its values become the Bid and
                ' Eid fields stored in FidData.
                FidId = 0

                ' An active layer with an empty name stops the whole export instead of skipping
                ' just that layer.
                If LayerData(i).Name.Length = 0 Then Exit Sub

                ' From here lno is reused as the layer's position in LayerList and stored as
                ' FidData.LId. It is -1 when the name is not in the list.
                lno = LayerList.IndexOf(LayerData(i).Name)

                ' SouSet(0) holds how many source numbers follow in SouSet(1..). Each one indexes
                ' TF_IX, whose SP..EP range (EP exclusive) selects records in TF_DT.
                For j = 1 To LayerData(i).SouSet(0)
                    fnm = LayerData(i).SouSet(j)
                    If BoadFileModule.TF_IX(fnm).flg <> 0 Then 'zu and 要素の有る時
                        k = BoadFileModule.TF_IX(fnm).SP
                        ' k is a Single but serves as the TF_DT record index. It is converted with
                        ' CInt to read and with CLng to store.
                        Do While k < BoadFileModule.TF_IX(fnm).EP '50->2009.12.17
                            BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(k))
                            If BoadFileModule.TFDT.flg <> 0 Then
                                ' IID 9 marks a jump record: R(0) is the next index to read.
                                ' Continue Do bypasses the k + 1 at the loop bottom, so the jump
                                ' target itself is read next.
                                If BoadFileModule.TFDT.IID = 9 Then
                                    k = BoadFileModule.TFDT.R(0)
                                    Continue Do
                                Else
                                    ' Line records whose RID is not 1 form a chained run. RID 2
                                    ' opens it, every record of the run is buffered into Vect, and
                                    ' RID 4 closes it and converts the whole run at once.
                                    If BoadFileModule.TFDT.typ = 1 And Not (BoadFileModule.TFDT.RID = 1) Then

                                        ' Opening a run reallocates Vect without keeping contents
                                        ' and resets cnt to 0, so any earlier partial run is
                                        ' dropped.
                                        If BoadFileModule.TFDT.RID = 2 Then
                                            cnt = 0
                                            max = 100
                                            '-------------------------------------------------------------'
                                            '   2013.04.18
                                            '-------------------------------------------------------------'
                                            Common.ReDim_UTILITY.DoReDim(Of Common.Vectbltag)(False, Vect, max)
                                            '-------------------------------------------------------------'
                                        End If

                                        ' When the buffer is full it grows by 100 with its
                                        ' contents kept. For example, the 101st segment (cnt =
                                        ' 100) raises max to 200.
                                        If cnt >= max Then

                                            max = max + 100
                                            Common.ReDim_UTILITY.DoReDim(Of Common.Vectbltag)(True, Vect, max)

                                        End If

                                        ' GETFIELD_TFDT fills WW1(0). Its R(0..3) are the
                                        ' segment's start and end XY, and R(6) is kept as the
                                        ' segment's R.
                                        GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))

                                        Vect(cnt).stxy(0) = WW1(0).R(0)
                                        Vect(cnt).stxy(1) = WW1(0).R(1)
                                        Vect(cnt).endxy(0) = WW1(0).R(2)
                                        Vect(cnt).endxy(1) = WW1(0).R(3)
                                        Vect(cnt).R = WW1(0).R(6)

                                        '-------------------------------------------------------------'
                                        '   2013.04.18
                                        '-------------------------------------------------------------'
                                        cnt = cnt + 1
                                        '-------------------------------------------------------------'

                                        If BoadFileModule.TFDT.RID = 4 Then

                                            ' PGetRLine2 writes 7 values per output piece, and
                                            ' room is made for up to 2 × cnt pieces. It returns
                                            ' the piece count in DtCnt.
                                            ReDim tbl(cnt * 2 * 7)

                                            DtCnt = PGetRLine2(cnt, Vect, tbl)

                                            For d = 0 To DtCnt - 1
                                                ' Column 0 equal to 0 means a straight line, whose
                                                ' four coordinates come from columns 1–4. Values are
                                                ' integers scaled by 100000, so 150000 becomes 1.5.
                                                ' R(4) is zeroed for lines.
                                                If tbl(d * 7) = 0 Then
                                                    BoadFileModule.TFDT.typ = 1 : BoadFileModule.TFDT.R(4) = 0
                                                    For l = 0 To 3 : BoadFileModule.TFDT.R(l) = tbl(d * 7 + l + 1) / 100000.0 : Next
                                                Else
                                                    ' Otherwise the piece is an arc. It takes three
                                                    ' scaled values from columns 1–3, then two angles in
                                                    ' hundredths of a degree, converted to radians; for
                                                    ' example, 9000 / 18000 × π = π/2.
                                                    BoadFileModule.TFDT.typ = 4
                                                    For l = 0 To 2 : BoadFileModule.TFDT.R(l) = tbl(d * 7 + l + 1) / 100000.0 : Next
                                                    ' Column 6 chooses the angle order. Zero keeps
                                                    ' columns 4 and 5 as R(3) and R(4); any other value
                                                    ' swaps them.
                                                    If tbl(d * 7 + 6) = 0 Then
                                                        BoadFileModule.TFDT.R(3) = tbl(d * 7 + 4) / 18000.0 * Math.PI : BoadFileModule.TFDT.R(4) = tbl(d * 7 + 5) / 18000.0 * Math.PI
                                                    Else
                                                        BoadFileModule.TFDT.R(3) = tbl(d * 7 + 5) / 18000.0 * Math.PI : BoadFileModule.TFDT.R(4) = tbl(d * 7 + 4) / 18000.0 * Math.PI
                                                    End If
                                                End If

                                                ' Each piece is written from the rewritten shared
                                                ' TFDT, with 0 as the last argument. The
                                                ' single-record call further down passes k instead.
                                                l = DataCnv(fnm, drl, com, 0)
                                                If l < 0 Then
                                                    '----- V3.5 Start -----'
                                                    MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                    '----- V3.5 End -----'
                                                    Exit Sub
                                                End If

                                                ' Layers with Attr 4 or above still have their
                                                ' features written but get no FidData entries. The
                                                ' first piece opens one entry for the whole run,
                                                ' with BP = k (the closing RID 4 record). A later
                                                ' last piece sets Eid, so Bid..Eid cover the run's
                                                ' FidIds.
                                                If l > 0 And (LayerData(i).Attr < 4) Then
                                                    If d = 0 Then
                                                        If FidCnt > FidMax Then
                                                            FidMax = FidMax + 100
                                                            ReDim Preserve FidData(FidMax)
                                                        End If
                                                        FidData(FidCnt).LId = lno
                                                        ' POJ equal to &H1 gives Kind 0; any other value
                                                        ' gives Kind 1.
                                                        If BoadFileModule.TF_IX(fnm).POJ = &H1 Then
                                                            FidData(FidCnt).Kind = 0
                                                        Else
                                                            FidData(FidCnt).Kind = 1
                                                        End If
                                                        FidData(FidCnt).Bid = FidId
                                                        FidData(FidCnt).BP = CLng(k)
                                                        FidData(FidCnt).PP = -1
                                                        FidData(FidCnt).Via = -1
                                                        FidCnt = FidCnt + 1
                                                    ElseIf d = DtCnt - 1 Then
                                                        FidData(FidCnt - 1).Eid = FidId
                                                    End If
                                                    FidId = FidId + 1
                                                End If
                                            Next
                                        End If
                                    Else
                                        ' All other records are converted one at a time, passing
                                        ' the record index k.
                                        l = DataCnv(fnm, drl, com, k)
                                        If l < 0 Then
                                            MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                            Exit Sub
                                        End If
                                        If l > 0 And (LayerData(i).Attr < 4) Then
                                            ' typ 9 records bracket a shape. RID 2 opens a FidData
                                            ' entry, and RID 4 may close it with an outline.
                                            If BoadFileModule.TFDT.typ = 9 Then
                                                If BoadFileModule.TFDT.RID = 2 Then
                                                    If FidCnt > FidMax Then
                                                        FidMax = FidMax + 100
                                                        ReDim Preserve FidData(FidMax)
                                                    End If
                                                    FidData(FidCnt).LId = lno
                                                    If BoadFileModule.TF_IX(fnm).POJ = &H1 Then
                                                        FidData(FidCnt).Kind = 0
                                                    Else
                                                        FidData(FidCnt).Kind = 1
                                                    End If
                                                    FidData(FidCnt).Bid = FidId
                                                    FidData(FidCnt).BP = CLng(k)
                                                    FidData(FidCnt).PP = -1
                                                    FidData(FidCnt).Via = -1
                                                    FidCnt = FidCnt + 1
                                                    FidId = FidId + 1
                                                ElseIf BoadFileModule.TFDT.RID = 4 Then
                                                    ' An outline is written only when the closing record
                                                    ' has a D-code and cnt shows buffered segments.
                                                    ' SymbolCnv returns the symbol name in s, and the
                                                    ' name enters com once. Its position in com is the
                                                    ' symbol number passed to OutLineCnv, and the open
                                                    ' entry's Eid becomes the last FidId used.
                                                    If (BoadFileModule.TFDT.DCD > 0 And cnt > 0) Then
                                                        d = SymbolCnv(BoadFileModule.TFDT.DCD, s)
                                                        If (d > 0) Then
                                                            If (com.IndexOf(s) < 0) Then com.Add(s)
                                                            OutLineCnv(com.IndexOf(s), drl, BoadFileModule.TFDT.DCD)
                                                            FidData(FidCnt - 1).Eid = FidId - 1
                                                        End If
                                                        ' The shared buffer is cleared after closing,
                                                        ' whether or not an outline was written, so the next
                                                        ' RID 2 starts fresh.
                                                        Vect = Nothing
                                                        cnt = 0
                                                        max = 0
                                                    End If
                                                End If
                                            Else
                                                '-------------------------------------------------------------'
                                                '   2013.04.18
                                                '-------------------------------------------------------------'
                                                If FidCnt > FidMax Then
                                                    FidMax = FidMax + 100
                                                    ReDim Preserve FidData(FidMax)
                                                End If
                                                '-------------------------------------------------------------'
                                                FidData(FidCnt).LId = lno
                                                If BoadFileModule.TF_IX(fnm).POJ = &H1 Then
                                                    FidData(FidCnt).Kind = 0
                                                Else
                                                    FidData(FidCnt).Kind = 1
                                                End If
                                                FidData(FidCnt).Bid = FidId
                                                ' Any other record type gets its own entry, with BP
                                                ' holding the record index and PP and Via set to -1.
                                                FidData(FidCnt).BP = CLng(k)
                                                FidData(FidCnt).PP = -1
                                                FidData(FidCnt).Via = -1
                                                FidCnt = FidCnt + 1
                                                FidId = FidId + 1
                                                ' A typ 10 record with a D-code is converted a
                                                ' second time as typ 3. If that writes a feature,
                                                ' the same entry's Eid takes the extra FidId, so one
                                                ' record spans two consecutive FidIds.
                                                If BoadFileModule.TFDT.typ = 10 And (BoadFileModule.TFDT.DCD > 0) Then
                                                    BoadFileModule.TFDT.typ = 3
                                                    l = DataCnv(fnm, drl, com, 0)
                                                    If l < 0 Then
                                                        MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                        Exit Sub
                                                    End If
                                                    If l > 0 Then
                                                        FidData(FidCnt - 1).Eid = FidId
                                                        FidId = FidId + 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Advances past a record that was read or had flg 0. Jump records
                            ' never reach this line.
                            k = k + 1
                        Loop
                    End If

                    '   Condition
                    '----- ver 3.6 Start -----'
                    For d = 270 To 271
                        ' Tables 270 and 271 are shared, not per source, and are walked again for
                        ' every source fnm of the layer. CompCnv gets 0 or 1 (d - 270) along with
                        ' the layer attribute, lno and the record index.
                        If BoadFileModule.TF_IX(d).flg <> 0 Then ' and 要素の有る時
                            k = BoadFileModule.TF_IX(d).SP
                            Do While k < BoadFileModule.TF_IX(d).EP '50->2009.12.17
                                BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(k))
                                If BoadFileModule.TFDT.flg <> 0 Then
                                    If BoadFileModule.TFDT.IID = 9 Then
                                        k = BoadFileModule.TFDT.R(0)
                                        Continue Do
                                    Else
                                        l = CompCnv(d - 270, fnm, LayerData(i).Attr, lno, k, drl, com)
                                        If l < 0 Then
                                            '----- V3.5 Start -----'
                                            MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                            '----- V3.5 End -----'
                                            Exit Sub
                                        End If
                                    End If
                                End If
                                k = k + 1
                            Loop
                        End If
                    Next
                    '----- ver 3.6 End -----'

                    'com
                    If BoadFileModule.TF_IX(272).flg <> 0 Then 'zu and 要素の有る時
                        ' Table 272 records are converted with 0. Each feature written on a layer
                        ' below Attr 4 gets a Kind 0 entry, with both BP and Via set to the record
                        ' index.
                        k = BoadFileModule.TF_IX(272).SP
                        Do While k < BoadFileModule.TF_IX(272).EP
                            BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(k))
                            If BoadFileModule.TFDT.flg <> 0 Then
                                If BoadFileModule.TFDT.IID = 9 Then
                                    k = BoadFileModule.TFDT.R(0)
                                    Continue Do
                                Else
                                    l = DataCnv(fnm, drl, com, 0)
                                    If l < 0 Then
                                        '----- V3.5 Start -----'
                                        MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                        '----- V3.5 End -----'
                                        Exit Sub
                                    End If
                                    If l > 0 And (LayerData(i).Attr < 4) Then
                                        If FidCnt > FidMax Then
                                            FidMax = FidMax + 100
                                            ReDim Preserve FidData(FidMax)
                                        End If
                                        FidData(FidCnt).LId = lno
                                        FidData(FidCnt).Kind = 0
                                        FidData(FidCnt).Bid = FidId
                                        FidData(FidCnt).BP = CLng(k)
                                        FidData(FidCnt).PP = -1
                                        FidData(FidCnt).Via = CLng(k)
                                        FidCnt = FidCnt + 1
                                        FidId = FidId + 1
                                    End If
                                End If
                            End If
                            k = k + 1
                        Loop
                    End If

                    'lit
                    If BoadFileModule.TF_IX(273).flg <> 0 Then 'zu and 要素の有る時
                        ' Table 273 is walked in the same way and handled in three cases:
                        ' single-source RID 1 records, typ 13 records, and pattern groups opened
                        ' by RID 2.
                        k = BoadFileModule.TF_IX(273).SP
                        Do While k < BoadFileModule.TF_IX(273).EP
                            BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(k))
                            If BoadFileModule.TFDT.flg <> 0 Then
                                If BoadFileModule.TFDT.IID = 9 Then
                                    k = BoadFileModule.TFDT.R(0)
                                    Continue Do
                                Else
                                    ' RID 1 records belong to one source, and those whose L
                                    ' differs from fnm are skipped. k is advanced by hand here
                                    ' because Continue Do bypasses the increment at the loop
                                    ' bottom.
                                    If BoadFileModule.TFDT.RID = 1 Then ' zu の時 のみ

                                        If BoadFileModule.TFDT.L <> fnm Then
                                            k += 1
                                            Continue Do
                                        End If

                                        If BoadFileModule.TFDT.typ = 1 Then
                                            ' CppComPatRec returns how many pattern elements
                                            ' record k expands to for this source. COM_PATGET
                                            ' copies them into DT_TEPA, starting at element 0.
                                            l = DataSetLibrary.DataSet.Instance().CppFacade.CppComPatRec(k, fnm)
                                            If (l > 0 And (LayerData(i).Attr < 4)) Then
                                                ReDim DT_TEPA(l - 1)
                                                COM_PATGET(DT_TEPA(0))
                                                For d = 0 To l - 1
                                                    ' flg 0 elements are lines, with DAT(0..3) as
                                                    ' endpoints. A line whose four values are all within
                                                    ' 0.001 of the previous element's is skipped as a
                                                    ' repeat. Other elements are arcs with five values
                                                    ' in DAT(0..4).
                                                    If DT_TEPA(d).flg = 0 Then
                                                        If d > 0 Then
                                                            If (Math.Abs(DT_TEPA(d).DAT(0) - DT_TEPA(d - 1).DAT(0)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(1) - DT_TEPA(d - 1).DAT(1)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(2) - DT_TEPA(d - 1).DAT(2)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(3) - DT_TEPA(d - 1).DAT(3)) < 0.001) Then Continue For
                                                        End If
                                                        BoadFileModule.TFDT.typ = 1 : BoadFileModule.TFDT.R(4) = 0
                                                        For e = 0 To 3 : BoadFileModule.TFDT.R(e) = DT_TEPA(d).DAT(e) : Next
                                                    Else
                                                        If BoadFileModule.TFDT.L <> fnm Then Continue For
                                                        BoadFileModule.TFDT.typ = 4
                                                        For e = 0 To 4 : BoadFileModule.TFDT.R(e) = DT_TEPA(d).DAT(e) : Next
                                                    End If
                                                    ' Each element's D-code replaces the record's before
                                                    ' conversion. The first element opens the FidData
                                                    ' entry and the last one sets its Eid.
                                                    BoadFileModule.TFDT.DCD = DT_TEPA(d).DCD
                                                    m = DataCnv(fnm, drl, com, 0)
                                                    If m < 0 Then
                                                        '----- V3.5 Start -----'
                                                        MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                        '----- V3.5 End -----'
                                                        Exit Sub
                                                    End If
                                                    If m > 0 Then

                                                        If d = 0 Then

                                                            If FidCnt > FidMax Then
                                                                FidMax = FidMax + 100
                                                                ReDim Preserve FidData(FidMax)
                                                            End If
                                                            FidData(FidCnt).LId = lno
                                                            FidData(FidCnt).Kind = 0
                                                            FidData(FidCnt).Bid = FidId
                                                            FidData(FidCnt).BP = CLng(k)
                                                            FidData(FidCnt).PP = -1
                                                            FidData(FidCnt).Via = -1
                                                            FidCnt = FidCnt + 1
                                                        ElseIf d = l - 1 Then
                                                            FidData(FidCnt - 1).Eid = FidId
                                                        End If
                                                        FidId = FidId + 1
                                                    End If
                                                Next
                                            End If
                                        Else
                                            ' Other RID 1 record types are converted directly with
                                            ' k and logged like ordinary records, with Kind taken
                                            ' from POJ.
                                            m = DataCnv(fnm, drl, com, k)
                                            If m < 0 Then
                                                '----- V3.5 Start -----'
                                                MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                '----- V3.5 End -----'
                                                Exit Sub
                                            End If
                                            If m > 0 And (LayerData(i).Attr < 4) Then
                                                If FidCnt > FidMax Then
                                                    FidMax = FidMax + 100
                                                    ReDim Preserve FidData(FidMax)
                                                End If
                                                FidData(FidCnt).LId = lno
                                                If BoadFileModule.TF_IX(fnm).POJ = &H1 Then
                                                    FidData(FidCnt).Kind = 0
                                                Else
                                                    FidData(FidCnt).Kind = 1
                                                End If
                                                FidData(FidCnt).Bid = FidId
                                                FidData(FidCnt).BP = CLng(k)
                                                FidData(FidCnt).PP = -1
                                                FidData(FidCnt).Via = -1
                                                FidCnt = FidCnt + 1
                                                FidId = FidId + 1
                                            End If
                                        End If
                                    Else
                                        ' Outside RID 1, an RID 2 record sets r and remembers its
                                        ' index in k1 as the group start. Neither is reset between
                                        ' records, sources or layers.
                                        If BoadFileModule.TFDT.RID = 2 Then
                                            r = True
                                            k1 = k
                                        End If

                                        ' typ 13 records are converted one at a time. The entry's
                                        ' BP is the group start k1, and Via is the record itself.
                                        If BoadFileModule.TFDT.typ = 13 Then
                                            m = DataCnv(fnm, drl, com, 0)
                                            If m < 0 Then
                                                '----- V3.5 Start -----'
                                                MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                '----- V3.5 End -----'
                                                Exit Sub
                                            End If
                                            If m > 0 And (LayerData(i).Attr < 4) Then
                                                If FidCnt > FidMax Then
                                                    FidMax = FidMax + 100
                                                    ReDim Preserve FidData(FidMax)
                                                End If
                                                FidData(FidCnt).LId = lno
                                                FidData(FidCnt).Kind = 0
                                                FidData(FidCnt).Bid = FidId
                                                FidData(FidCnt).BP = CLng(k1)
                                                FidData(FidCnt).PP = -1
                                                FidData(FidCnt).Via = CLng(k)
                                                FidCnt = FidCnt + 1
                                                FidId = FidId + 1

                                            End If
                                        ElseIf (BoadFileModule.TFDT.RID = 2 Or r) Then
                                            r = False
                                            l = DataSetLibrary.DataSet.Instance().CppFacade.CppComPatRec(k, fnm)
                                            If (l > 0 And (LayerData(i).Attr < 4)) Then

                                                ReDim DT_TEPA(l - 1)
                                                COM_PATGET(DT_TEPA(0))
                                                For d = 0 To l - 1
                                                    If DT_TEPA(d).flg = 0 Then
                                                        If d > 0 Then
                                                            If (Math.Abs(DT_TEPA(d).DAT(0) - DT_TEPA(d - 1).DAT(0)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(1) - DT_TEPA(d - 1).DAT(1)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(2) - DT_TEPA(d - 1).DAT(2)) < 0.001 And _
                                                            Math.Abs(DT_TEPA(d).DAT(3) - DT_TEPA(d - 1).DAT(3)) < 0.001) Then Continue For
                                                        End If
                                                        BoadFileModule.TFDT.typ = 1 : BoadFileModule.TFDT.R(4) = 0
                                                        For e = 0 To 3 : BoadFileModule.TFDT.R(e) = DT_TEPA(d).DAT(e) : Next
                                                    Else
                                                        If BoadFileModule.TFDT.L <> fnm Then Continue For
                                                        BoadFileModule.TFDT.typ = 4
                                                        For e = 0 To 4 : BoadFileModule.TFDT.R(e) = DT_TEPA(d).DAT(e) : Next
                                                    End If
                                                    BoadFileModule.TFDT.DCD = DT_TEPA(d).DCD
                                                    m = DataCnv(fnm, drl, com, 0)
                                                    If m < 0 Then
                                                        '----- V3.5 Start -----'
                                                        MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                                                        '----- V3.5 End -----'
                                                        Exit Sub
                                                    End If
                                                    If m > 0 Then
                                                        If d = 0 Then

                                                            If FidCnt > FidMax Then
                                                                FidMax = FidMax + 100
                                                                ReDim Preserve FidData(FidMax)
                                                            End If
                                                            FidData(FidCnt).LId = lno
                                                            FidData(FidCnt).Kind = 0
                                                            FidData(FidCnt).Bid = FidId
                                                            FidData(FidCnt).BP = CLng(k1)
                                                            FidData(FidCnt).PP = -1
                                                            FidData(FidCnt).Via = -1
                                                            FidCnt = FidCnt + 1
                                                        ElseIf d = l - 1 Then
                                                            FidData(FidCnt - 1).Eid = FidId
                                                        End If
                                                        FidId = FidId + 1
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            k = k + 1
                        Loop
                    End If
                Next
                'ファイルをつくる
                dtc.Clear()
                ' The layer file is built in order: comment headers, the units line, the symbol
                ' table, then the feature lines gathered in drl.
                dtc.Add("#")
                dtc.Add("# Units")
                dtc.Add("#")
                '----- ver3.3 start -----
                If VersNo = 7 Then
                    ' When VersNo is 7, the units line is written as "U INCH" or "U MM"; other
                    ' versions use "UNITS=INCH" or "UNITS=MM". Unit 0 means inches, and any other
                    ' value means millimetres.
                    s = "U "
                    If Unit = 0 Then
                        s = s & "INCH"
                    Else
                        s = s & "MM"
                    End If
                Else
                    s = "UNITS="
                    If Unit = 0 Then
                        s = s & "INCH"
                    Else
                        s = s & "MM"
                    End If
                End If
                '----- ver3.3 end -----
                dtc.Add(s)
                dtc.Add("#")
                dtc.Add("# Feature symbol names")
                dtc.Add("#")
                ' Symbols are numbered by their position in com ("$0 name", "$1 name", and so on),
                ' so the symbol numbers in the feature lines must be com indexes.
                For j = 0 To com.Count - 1
                    dtc.Add("$" & CStr(j) & " " & com(j))
                Next
                dtc.Add("#")
                dtc.Add("# Layer features")
                dtc.Add("#")
                For j = 0 To drl.Count - 1
                    dtc.Add(drl(j))
                Next
                ' The file goes to Step_Dir\layers\<layer name>\features.
                a = Step_Dir & "\layers\" & LayerData(i).Name & "\features"
                Common.FileUtility.ReportWriter(a, dtc)
                ' Both lists are emptied so each layer's file has its own symbol numbering
                ' starting at 0.
                drl.Clear()
                com.Clear()
                ' Progress advances by the per-layer share after each layer file is written.
                Progress.Value = Progress.Value + per
                Progress.Refresh()
            End If
        Next
        ' A normal finish leaves here so the error handler below runs only on a raised error.
        Exit Sub
        '----- V3.5 Start -----'
DataErr:
        '----- V3.5 End -----'
        MsgBox(ResourcesGetString(3591), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
        Exit Sub
    End Sub


    ''' <summary>
    ''' Builds a pad line in the form "P &lt;xy&gt; &lt;SymNo&gt; &lt;P|N&gt; &lt;dcode&gt;
    ''' &lt;rotation&gt;" and appends it to PutData. It returns 0, or -1 if any step raises.
    ''' Polarity is read from the shared BoadFileModule.TFDT, not from a parameter, so TFDT must
    ''' already hold the current record.
    ''' </summary>
    Private Function DrlCnv(ByVal SymNo As Integer, ByVal x As Double, ByVal y As Double, ByRef PutData As ArrayList, Optional ByVal ang As Double = 0.0, Optional ByVal dcode As Short = 0) As Integer
        Dim s As String, r As String, a As Double
        On Error GoTo DrlCnvErr
        s = "P "
        r = ""
        ' XY_Cnv formats x and y into r, which is placed right after the leading "P ".
        Call XY_Cnv(x, y, r)
        s = s & r & " " & CStr(SymNo) & " "
        If (BoadFileModule.TFDT.POJ = &H1) Then s = s & "P " Else s = s & "N "
        ' D-codes outside 1..9999, including the default 0, are written as 0.
        If dcode > 0 And dcode < 10000 Then s = s & CStr(dcode) Else s = s & "0"
        s = s & " "
        ' Angles within 0.01 rad of a quarter turn use a single code: 0 gives 0, π/2 gives 3, π
        ' gives 2 and 3π/2 gives 1. Code n thus equals n × 90 degrees after the same 360 − a flip
        ' the general branch applies.
        If Math.Abs(ang) < 0.01 Then
            s = s & "0"
        ElseIf Math.Abs(ang - 3.14159265358979 / 2) < 0.01 Then
            s = s & "3"
        ElseIf Math.Abs(ang - 3.14159265358979) < 0.01 Then
            s = s & "2"
        ElseIf Math.Abs(ang - 3.14159265358979 * 3.0 / 2.0) < 0.01 Then
            s = s & "1"
        Else
            ' Other angles are converted to degrees, and values strictly between 0 and 360 are
            ' flipped to 360 − a. The result is pushed 0.4 away from zero before CInt rounds it.
            ' For example, π/6 gives 30, then 330, then 330.4, written as "8 330". Negative angles
            ' are not flipped.
            a = (ang / 3.14159265358979) * 180
            If a > 0 And a < 360 Then a = 360 - a
            If a > 0 Then
                a = a + 0.4
            ElseIf a < 0 Then
                a = a - 0.4
            End If
            s = s & "8 " & CStr(CInt(a))
        End If
        PutData.Add(s)
        Return 0
' Any error while building the line returns -1, and nothing is added to PutData.
DrlCnvErr:
        Return -1
    End Function

#End Region

#End Region

End Class
