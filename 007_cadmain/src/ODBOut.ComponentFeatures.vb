' Converts the graphic elements of one placed component into output records, rotating and
' translating each by the placement held in TFDT and appending text to PutData and symbol names to
' SymData. CompCnv walks a range of BTF_DT entries chosen by the component's BF_IX row and flg. It
' hands each element to the Line, Pad, Arc, String, Surface or Dot converter by type, and on
' success usually appends a FidData record tying the output back to Lid, Ptr and the source index.
' Polyline and surface elements arrive as runs opened by RID 2 and closed by RID 4, so Vect, cnt
' and max persist across loop passes. FidCnt, FidMax and FidId keep counting across calls.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Common

Imports DataSetLibrary.FilePackage.BoadFileModule
Imports cad_main有償版.ODBOut

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form

    '***************************************************************
    '*		サブルーチン　変換　　　　　　　　　　　　　　　　　　*
    '*　　						            							*
    '***************************************************************

    '**** 旧φ/メタル変換 ****

#Region "旧φ変換"
    ''' <summary>
    ''' Returns 0 when the whole range is converted. It returns -1 after a converter failure (shown
    ''' in a message box) or any runtime error, and passes a negative SymbolCnv code through
    ''' unchanged. flg picks which SP/EP range is walked, and Layer filters every element except
    ''' dots. LAttr decides whether fiducial records are written: below 4, or below 2 for text.
    ''' </summary>
    Private Overloads Function CompCnv(ByVal flg As Integer, ByRef Layer As Integer, ByVal LAttr As Short, ByRef Lid As Integer, ByRef Ptr As Single, ByRef PutData As ArrayList, ByRef SymData As ArrayList) As Integer
        Dim k, m As Integer
        Dim n As Single
        Dim h As Integer
        Dim DCDname As String

        On Error GoTo L3

        ' The placement is copied into locals first because TFDT.R is reused below as the output
        ' buffer for each converted element. Reading TFDT.R later would see the previous element's
        ' values. Points are rotated by R(2) radians and then shifted: local (1,0) with angle π/2
        ' and base (10,5) becomes (10,6).
        Dim BaseX As Double = TFDT.R(0), BaseY As Double = TFDT.R(1), BaseR As Double = TFDT.R(2), CosSita As Double = Math.Cos(TFDT.R(2)), SinSita As Double = Math.Sin(TFDT.R(2)), proid As Single

        ' R(7) of the placement selects the BF_IX row that holds this component's element ranges.
        proid = TFDT.R(7)

        'テーブルインデックスの取得
        n = BF_IX(proid).SP(flg)
        ' EP is exclusive, so the entry at EP itself is never converted.
        Do While n < BF_IX(proid).EP(flg)

            ' Entries with flg zero or negative are skipped without output.
            If BTF_DT(n).flg <= 0 Then GoTo L1

            BTFDT = BTF_DT(n)

            ' IID 9 marks a jump: R(0) holds the next index to read. Continue Do re-tests the
            ' bound without the usual increment, so a jump at or past EP ends the walk.
            If BTFDT.IID = 9 Then
                n = BTFDT.R(0) : Continue Do
            End If

            ' Dots (type 13) are emitted whatever their layer; every other type must sit on the
            ' requested layer.
            If BTFDT.typ <> 13 Then
                If Layer <> BTFDT.L Then GoTo L1
            End If

            ' Types 13, 9, 10 and 7 take no symbol here. For the rest, SymbolCnv turns DCD into a
            ' name: 0 drops the element and a negative value aborts with that code. m is the
            ' name's position in SymData, which is added once so repeated codes share one index.
            If (BTFDT.typ <> 13) And (BTFDT.typ <> 9) And (BTFDT.typ <> 10) And (BTFDT.typ <> 7) Then
                k = SymbolCnv(BTFDT.DCD, DCDname)
                If k = 0 Then GoTo L1
                If k < 0 Then CompCnv = k : Exit Function
                If SymData.IndexOf(DCDname) < 0 Then
                    SymData.Add(DCDname)
                End If
                m = SymData.IndexOf(DCDname)
            End If


            Select Case BTFDT.typ
                Case 1 'LINE
                    ' RID 1 is a stand-alone segment; any other RID belongs to a run that is
                    ' converted as a whole at its end.
                    If BTFDT.RID = 1 Then
                        TFDT.R(0) = BTFDT.R(0) * CosSita - BTFDT.R(1) * SinSita + BaseX : TFDT.R(1) = BTFDT.R(0) * SinSita + BTFDT.R(1) * CosSita + BaseY

                        TFDT.R(2) = BTFDT.R(2) * CosSita - BTFDT.R(3) * SinSita + BaseX : TFDT.R(3) = BTFDT.R(2) * SinSita + BTFDT.R(3) * CosSita + BaseY

                        TFDT.POJ = BTFDT.POJ

                        k = LineCnv(m, TFDT.R(0), TFDT.R(1), TFDT.R(2), TFDT.R(3), PutData, BTFDT.DCD)

                        If k < 0 Then
                            MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205))
                            Return -1
                        End If

                        ' LAttr 4 or higher suppresses only the fiducial record; the output
                        ' written above is kept.
                        If LAttr >= 4 Then GoTo L0

                        ' FidData's upper bound is FidMax, so once FidCnt has passed it the array
                        ' grows by 100 slots before the record is written.
                        If FidCnt > FidMax Then
                            FidMax = FidMax + 100
                            ReDim Preserve FidData(FidMax)
                        End If
                        With FidData(FidCnt)
                            .LId = Lid
                            If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                            .Bid = FidId
                            .BP = Ptr
                            ' PP keeps the source index n so the record leads back to its BTF_DT
                            ' entry. FidId is a running id shared by every record across calls.
                            .PP = n
                            FidCnt = FidCnt + 1
                            FidId = FidId + 1
                        End With
                    Else
                        ' RID 2 opens a run: the shared Vect buffer is recreated with room for 100
                        ' segments and cnt restarts at zero. The following check grows it by 100
                        ' whenever it is full.
                        If BTFDT.RID = 2 Then cnt = 0 : max = 100 : Call DoReDim(False, Vect, max)
                        If cnt >= max Then
                            max = max + 100
                            Call DoReDim(True, Vect, max)
                        End If
                        ' Each run segment is transformed into placed coordinates as it is
                        ' collected, so PGetRLine2 works on placed geometry and its output needs
                        ' no further transform. R(6) is carried along per segment.
                        Call GETFIELD_TFDT(BTFDT, WW1(0))
                        Vect(cnt).stxy(0) = WW1(0).R(0) * CosSita - WW1(0).R(1) * SinSita + BaseX : Vect(cnt).stxy(1) = WW1(0).R(0) * SinSita + WW1(0).R(1) * CosSita + BaseY
                        Vect(cnt).endxy(0) = WW1(0).R(2) * CosSita - WW1(0).R(3) * SinSita + BaseX : Vect(cnt).endxy(1) = WW1(0).R(2) * SinSita + WW1(0).R(3) * CosSita + BaseY
                        Vect(cnt).R = WW1(0).R(6)
                        cnt = cnt + 1
                        TFDT = BTFDT
                        ' Only RID 4 closes the run; earlier segments just accumulate and go to
                        ' L0.
                        If BTFDT.RID <> 4 Then GoTo L0
                        ' tbl gives room for up to four seven-value rows per collected segment,
                        ' and PGetRLine2 returns how many rows it filled.
                        ReDim tbl(cnt * 4 * 7)
                        DtCnt = PGetRLine2(cnt, Vect, tbl)
                        For h = 0 To DtCnt - 1
                            ' The first value of a row is its kind. 0 means a straight piece whose
                            ' four end coordinates follow; otherwise the next three values are
                            ' center and radius and the two after are angles. Coordinates are
                            ' scaled integers divided by 100000, so 250000 becomes 2.5.
                            If tbl(h * 7 + 0) = 0 Then
                                TFDT.typ = 1
                                TFDT.R(4) = 0.0#
                                For k = 0 To 3
                                    TFDT.R(k) = tbl(h * 7 + k + 1) / 100000
                                Next
                            Else
                                TFDT.typ = 4
                                For k = 0 To 2
                                    TFDT.R(k) = tbl(h * 7 + k + 1) / 100000
                                Next
                                ' Angles are in hundredths of a degree: 9000 / 18000 × π gives
                                ' π/2. A nonzero seventh value swaps which angle goes to R(3) and
                                ' which to R(4).
                                If tbl(h * 7 + 6) = 0 Then
                                    TFDT.R(3) = tbl(h * 7 + 4) / 18000 * 3.141592653589793
                                    TFDT.R(4) = tbl(h * 7 + 5) / 18000 * 3.141592653589793
                                Else
                                    TFDT.R(3) = tbl(h * 7 + 5) / 18000 * 3.141592653589793
                                    TFDT.R(4) = tbl(h * 7 + 4) / 18000 * 3.141592653589793
                                End If
                            End If
                            TFDT.POJ = BTFDT.POJ
                            TFDT.DCD = BTFDT.DCD

                            ' DataCnv reads the prepared TFDT; a positive result means output was
                            ' written and a fiducial id is consumed.
                            k = DataCnv(Layer, PutData, SymData, 0)

                            If k < 0 Then
                                Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205)) : Return -1
                            End If
                            If k > 0 Then
                                'fiducials
                                If LAttr < 4 Then
                                    ' The first piece opens one fiducial record for the whole run
                                    ' and the last piece stores its id as Eid. Bid..Eid thus spans
                                    ' every id used by the run; a run yielding a single piece gets
                                    ' no Eid here.
                                    If h = 0 Then
                                        If FidCnt > FidMax Then
                                            FidMax = FidMax + 100
                                            ReDim Preserve FidData(FidMax)
                                        End If
                                        With FidData(FidCnt)
                                            .LId = Lid
                                            If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                                            .Bid = FidId
                                            .BP = Ptr
                                            .PP = n
                                            FidCnt = FidCnt + 1
                                        End With
                                    ElseIf h = DtCnt - 1 Then
                                        FidData(FidCnt - 1).Eid = FidId
                                    End If
                                    FidId = FidId + 1
                                End If

                            End If

                        Next h
                    End If
                Case 2, 14 'Pad/Cel
                    ' Only the pad position is transformed here; the placement rotation is handed
                    ' to PadCnv as BaseR.
                    TFDT.R(0) = BTFDT.R(0) * CosSita - BTFDT.R(1) * SinSita + BaseX : TFDT.R(1) = BTFDT.R(0) * SinSita + BTFDT.R(1) * CosSita + BaseY

                    TFDT.POJ = BTFDT.POJ

                    k = PadCnv(m, PutData, BaseR, BTFDT.DCD)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205))
                        Return -1
                    End If

                    If LAttr >= 4 Then GoTo L0

                    If FidCnt > FidMax Then
                        FidMax = FidMax + 100
                        ReDim Preserve FidData(FidMax)
                    End If
                    With FidData(FidCnt)
                        .LId = Lid
                        If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                        .Bid = FidId
                        .BP = Ptr
                        .PP = n
                        FidCnt = FidCnt + 1
                        FidId = FidId + 1
                    End With
                Case 3, 4 'Arc
                    ' Arcs with radius under 0.001 are dropped. The center is transformed, the
                    ' radius kept, and the placement angle is added to both end angles, so an arc
                    ' from 0 to π/2 placed at π/2 runs from π/2 to π.
                    If BTFDT.R(2) < 0.001 Then GoTo L1

                    TFDT.R(0) = BTFDT.R(0) * CosSita - BTFDT.R(1) * SinSita + BaseX : TFDT.R(1) = BTFDT.R(0) * SinSita + BTFDT.R(1) * CosSita + BaseY

                    TFDT.R(2) = BTFDT.R(2) '(変換なし)
                    TFDT.R(3) = BTFDT.R(3) + BaseR : TFDT.R(4) = BTFDT.R(4) + BaseR

                    TFDT.POJ = BTFDT.POJ

                    k = ArcCnv(m, TFDT.R(0), TFDT.R(1), TFDT.R(2), TFDT.R(3), TFDT.R(4), PutData, BTFDT.DCD)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205)) : Return -1
                    End If

                    If LAttr >= 4 Then GoTo L0

                    If FidCnt > FidMax Then
                        FidMax = FidMax + 100
                        ReDim Preserve FidData(FidMax)
                    End If
                    With FidData(FidCnt)
                        .LId = Lid
                        If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                        .Bid = FidId
                        .BP = Ptr
                        .PP = n
                        FidCnt = FidCnt + 1
                        FidId = FidId + 1
                    End With

                Case 6 'Char
                    ' Text receives the raw placement. Its fiducial threshold is stricter: only
                    ' LAttr below 2 records it.
                    k = StringCnv(1, n, m, PutData, BTFDT.DCD, BaseX, BaseY, BaseR)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205))
                        Return -1
                    End If

                    If LAttr >= 2 Then GoTo L0

                    If FidCnt > FidMax Then
                        FidMax = FidMax + 100
                        ReDim Preserve FidData(FidMax)
                    End If
                    With FidData(FidCnt)
                        .LId = Lid
                        If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                        .Bid = FidId
                        .BP = Ptr
                        .PP = n
                        FidCnt = FidCnt + 1
                        FidId = FidId + 1
                    End With
                Case 10 'Solid(Round)
                    If BTFDT.R(2) < 0.001 Then GoTo L1
                    ' A round solid becomes a surface block, opened with S P 0 or S N 0 according
                    ' to the element's POJ and closed with SE. Its body is written by
                    ' SurfaceCircleCnv from TFDT.
                    If BTFDT.POJ = 1 Then
                        'data set
                        DCDname = "S P 0"
                    Else
                        DCDname = "S N 0"
                    End If
                    PutData.Add(DCDname)

                    TFDT = BTFDT
                    TFDT.R(0) = BTFDT.R(0) * CosSita - BTFDT.R(1) * SinSita + BaseX : TFDT.R(1) = BTFDT.R(0) * SinSita + BTFDT.R(1) * CosSita + BaseY
                    TFDT.R(2) = BTFDT.R(2)

                    TFDT.POJ = BTFDT.POJ
                    TFDT.R(3) = 0

                    k = SurfaceCircleCnv(PutData)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205))
                        Return -1
                    End If

                    PutData.Add("SE")

                    'fiducials
                    If LAttr < 4 Then
                        If FidCnt > FidMax Then
                            FidMax = FidMax + 100
                            ReDim Preserve FidData(FidMax)
                        End If
                        With FidData(FidCnt)
                            .LId = Lid
                            If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                            .Bid = FidId
                            .BP = Ptr
                            .PP = n
                            FidCnt = FidCnt + 1
                            FidId = FidId + 1
                        End With
                    End If
                    ' With an outline code, the same circle is written again as type 3 through
                    ' DataCnv. A positive result stores the next id as Eid of the record just
                    ' added.
                    If TFDT.DCD <= 0 Then GoTo L0
                    TFDT.typ = 3
                    k = DataCnv(Layer, PutData, SymData, 0)

                    'fiducials
                    If (k > 0) And (LAttr < 4) Then
                        FidData(FidCnt - 1).Eid = FidId
                        FidId = FidId + 1
                    End If

                Case 9 'Surface
                    TFDT = BTFDT

                    ' The placement goes to SurfaceCnv along with the element, rather than being
                    ' applied here.
                    k = SurfaceCnv(PutData, SymData, 0, True, BaseX, BaseY, CosSita, SinSita)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205)) : Return -1
                    End If

                    ' RID 2 starts a surface and is the only step that writes its fiducial record.
                    ' RID 4 ends it, and any other RID goes straight to L0.
                    If BTFDT.RID = 2 Then
                        If LAttr >= 4 Then GoTo L0
                        If FidCnt > FidMax Then
                            FidMax = FidMax + 100
                            ReDim Preserve FidData(FidMax)
                        End If
                        With FidData(FidCnt)
                            .LId = Lid
                            If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                            .Bid = FidId
                            .BP = Ptr
                            .PP = n
                            FidCnt = FidCnt + 1
                            FidId = FidId + 1
                        End With
                        GoTo L0
                    Else
                        If BTFDT.RID <> 4 Then
                            GoTo L0
                        Else
                            ' An outline is drawn only when an outline code exists and cnt shows
                            ' collected segments; Eid reuses the last id handed out. Vect, cnt and
                            ' max are then cleared so the next run starts empty.
                            If (BTFDT.DCD > 0) And (cnt > 0) Then
                                m = SymbolCnv(TFDT.DCD, DCDname)
                                If m > 0 Then
                                    If SymData.IndexOf(DCDname) < 0 Then
                                        SymData.Add(DCDname)
                                    End If
                                    OutLineCnv(SymData.IndexOf(DCDname), PutData, TFDT.DCD)
                                    If LAttr < 4 Then FidData(FidCnt - 1).Eid = FidId - 1
                                End If
                                Vect = Nothing
                                cnt = 0
                                max = 0
                            End If
                        End If
                    End If
                Case 13 'Dot
                    TFDT = BTFDT

                    TFDT.R(0) = BTFDT.R(0) * CosSita - BTFDT.R(1) * SinSita + BaseX : TFDT.R(1) = BTFDT.R(0) * SinSita + BTFDT.R(1) * CosSita + BaseY

                    ' Dots bypassed the layer and symbol filters above. RandCnv gets the layer and
                    ' rotation, and only a positive result records a fiducial, marked with Via =
                    ' 1.
                    k = RandCnv(Layer, PutData, SymData, BaseR)

                    If k < 0 Then
                        Call MsgBox(UpgradeUtility.ResourcesGetString(3591), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8205)) : Return -1
                    End If

                    If (k > 0) And (LAttr < 4) Then
                        If FidCnt > FidMax Then
                            FidMax = FidMax + 100
                            ReDim Preserve FidData(FidMax)
                        End If
                        With FidData(FidCnt)
                            .LId = Lid
                            If TF_IX(Layer).POJ = 1 Then .Kind = 0 Else .Kind = 1  'trace or reno(P or Nの区別を行わない)
                            .Bid = FidId
                            .BP = Ptr
                            .PP = n
                            .Via = 1
                            FidCnt = FidCnt + 1
                            FidId = FidId + 1
                        End With
                    End If
            End Select

' Every converted element ends here: a negative k stops the walk, while zero or positive moves on
' to the next index.
L0:         If k < 0 Then Return k

L1:         n = n + 1

        Loop

        ' Reached only when the range was walked without failure.
        Return 0

L3:
        ' Any runtime error ends the conversion here and is reported as a failure.
        Return -1

    End Function

#End Region

End Class
