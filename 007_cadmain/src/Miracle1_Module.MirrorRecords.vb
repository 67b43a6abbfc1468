' Mirrors board-file drawing records and the parts they reference. Mrr_TFDT reflects the single
' record held in BoadFileModule.TFDT: flg 1 reflects X coordinates about Center, and any other
' non-zero flg reflects Y coordinates. MrrPart copies a part's records from BTF_DT into a new
' index entry and new record range, calling Mrr_TFDT on each copy with Center 0. Mrr_TFDT calls
' MrrPart back for type-17 records whose PartEx is above zero, so nested parts get mirrored copies
' too. Both routines share TFDT and WW1(0) as working buffers, so each saves TFDT before any call
' that overwrites it.
Imports System.Math
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Module Miracle1_Module

    ''' <summary>
    ''' 対称図形に移す
    ''' </summary>
    ''' <param name="Center">鏡象線のX座標</param>
    Public Sub Mrr_TFDT(ByRef flg As Short, ByRef DP As Integer, ByRef Center As Single, ByRef MR As Boolean, Optional ByRef PartEx As Short = 1)
        ' TD keeps a copy of the record being mirrored while TFDT is reused to read a neighbour
        ' record or is overwritten inside MrrPart.
        Dim TD As TFDATA_MODULE.TFDATA
        Dim dx, dy As Double
        Dim c, wind As Short
        Dim w2 As Double
        Dim PTR As Single
        Dim DCX As DCAPT_MODULE.DCAPT
        Dim M1, M2 As Integer

        TD.Initialize()

        ' flg 0 leaves the record untouched; only the value 1 selects the X branch, and every
        ' other value takes the Y branch below.
        If flg = 0 Then Exit Sub

        If flg = 1 Then
            Select Case BoadFileModule.TFDT.typ
                Case 1, 5
                    ' Reflection about Center is 2*Center - x; for example, Center 10 and x 13
                    ' gives 7.
                    BoadFileModule.TFDT.R(0) = Center + (Center - BoadFileModule.TFDT.R(0))
                    BoadFileModule.TFDT.R(2) = Center + (Center - BoadFileModule.TFDT.R(2))
                Case 3, 17, 14, 2, 10, 13
                    BoadFileModule.TFDT.R(0) = Center + (Center - BoadFileModule.TFDT.R(0))
                    ' For type 13, WW1(0).L(0)..L(1) is an index range whose entries sit at
                    ' L(index+1); the range is moved to PNo-L(1)..PNo-L(0) and its order is
                    ' reversed.
                    If BoadFileModule.TFDT.typ = 13 Then
                        Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                        ' b stages the old entries so that writing the new range cannot overwrite
                        ' values still to be read; L(1)+1 must stay within 64.
                        Dim b(64) As Integer
                        M1 = WW1(0).L(0)
                        M2 = WW1(0).L(1)
                        For c = WW1(0).L(0) To WW1(0).L(1)
                            b(c + 1) = WW1(0).L(c + 1)
                        Next
                        ' Example: PNo 10 and range 2..4 becomes 6..8, with L(7)=old L(5),
                        ' L(8)=old L(4) and L(9)=old L(3); the old slots are not cleared.
                        c = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(0)
                        wind = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(1)
                        WW1(0).L(0) = wind
                        WW1(0).L(1) = c
                        For c = WW1(0).L(0) To WW1(0).L(1)
                            WW1(0).L(c + 1) = b(M2 + 1)
                            M2 = M2 - 1
                        Next
                        Declare_Nclstd.PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ElseIf BoadFileModule.TFDT.typ = 17 Then
                        ' An angle a becomes 2π - a, so π/6 turns into 11π/6.
                        BoadFileModule.TFDT.R(2) = 2 * PI - BoadFileModule.TFDT.R(2)
                        ' With PartEx 0 or below, only the record itself changes and the
                        ' referenced part in R(7) is not copied.
                        If PartEx <= 0 Then Exit Sub
                        TD = BoadFileModule.TFDT
                        PTR = BoadFileModule.TFDT.R(7) '形状の分割を用いる場合
                        If BoadFileModule.TFDT.IID = 11 Then
                            c = 0
                        Else
                            c = 1
                        End If
                        ' MrrPart receives PTR by reference and rewrites it to the index of the
                        ' new mirrored part; c chooses the slot pair, with 0 when IID is 11.
                        wind = MrrPart(flg, PTR, c, MR)
                        ' MrrPart leaves TFDT holding the last copied record, so the saved record
                        ' is put back before R(7) is updated.
                        BoadFileModule.TFDT = TD
                        ' R(7) is relinked only when MrrPart reports success; otherwise it keeps
                        ' pointing at the original part.
                        If wind > 0 Then BoadFileModule.TFDT.R(7) = PTR
                    Else
                        If BoadFileModule.TFDT.typ = 2 Then
                            ' DC_TBL(0).cd bounds the table, so entries 1..cd-1 are searched and
                            ' the loop stops at the first DCD match; a type-15 entry sets MR, and
                            ' MR is never cleared here.
                            For c = 1 To BoadFileModule.DC_TBL(0).cd - 1
                                If BoadFileModule.TFDT.DCD = BoadFileModule.DC_TBL(c).cd Then
                                    If BoadFileModule.DC_TBL(c).typ = 15 Then
                                        MR = True
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Case 4
                    BoadFileModule.TFDT.R(0) = Center + (Center - BoadFileModule.TFDT.R(0))

                    ' Each angle is mapped to π - a and a negative result is wrapped by adding 2π;
                    ' for example, 3π/2 gives -π/2 and then 3π/2.
                    dx = PI - BoadFileModule.TFDT.R(3)
                    If dx < 0 Then dx = 2.0# * PI + dx
                    If dx > 2.0# * PI Then
                        dx = 2.0# * PI - dx
                    End If

                    dy = PI - BoadFileModule.TFDT.R(4)
                    If dy < 0 Then dy = 2.0# * PI + dy
                    If dy > 2.0# * PI Then
                        dy = 2.0# * PI - dy
                    End If

                    ' Start and end angles are swapped because reflection reverses the direction
                    ' in which the arc is swept.
                    BoadFileModule.TFDT.R(3) = dy
                    BoadFileModule.TFDT.R(4) = dx

                Case 6
                    ' Case 6 reads a companion record, either TF_DT(DP+1), the record that DP+1
                    ' points to when its IID is 9, or BTF_DT(DP+1) when PartEx is 2, only to count
                    ' its entries.
                    TD = BoadFileModule.TFDT
                    If PartEx <> 2 Then
                        If BoadFileModule.TF_DT(DP + 1).IID = 9 Then
                            PTR = BoadFileModule.TF_DT(DP + 1).R(0)
                        Else
                            PTR = DP + 1
                        End If
                        BoadFileModule.TFDT = BoadFileModule.TF_DT(PTR)
                    Else
                        BoadFileModule.TFDT = BoadFileModule.BTF_DT(DP + 1)
                    End If
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ' c ends at the first zero in WW1(0).c, or at 64 if none of the 64 entries is
                    ' zero.
                    For c = 0 To 63
                        If WW1(0).c(c) = 0 Then Exit For
                    Next
                    BoadFileModule.TFDT = TD
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ' w2 is c pitches of R(4)+R(5) minus one trailing R(5); for example, R(4)=2,
                    ' R(5)=0.5 and c=3 give 7.
                    w2 = (WW1(0).R(4) + WW1(0).R(5)) * c - WW1(0).R(5)
                    ' The anchor is reflected and the angle negated, then the anchor is moved back
                    ' by w2 along the new angle so that the run of entries covers the mirrored
                    ' span.
                    WW1(0).R(0) = Center + (Center - WW1(0).R(0))
                    WW1(0).R(2) = -WW1(0).R(2)
                    WW1(0).R(0) = WW1(0).R(0) - w2 * Cos(WW1(0).R(2))
                    WW1(0).R(1) = BoadFileModule.TFDT.R(1) - w2 * Sin(WW1(0).R(2))
                    ' L(0) toggles between 0 and 1 except when the record's layer has L_ZOK 11 or
                    ' 21.
                    If BoadFileModule.TF_IX(BoadFileModule.TFDT.L).L_ZOK <> 11 And BoadFileModule.TF_IX(BoadFileModule.TFDT.L).L_ZOK <> 21 Then
                        If WW1(0).L(0) = 0 Then
                            WW1(0).L(0) = 1
                        Else
                            WW1(0).L(0) = 0
                        End If
                    End If
                    Declare_Nclstd.PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                Case 7
                Case 8

                Case 9
                    BoadFileModule.TFDT.R(0) = Center + (Center - BoadFileModule.TFDT.R(0))
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ' R(0) is always reflected, but R(2) is treated as a second X coordinate only
                    ' when L(0) is 0.
                    If WW1(0).L(0) = 0 Then
                        BoadFileModule.TFDT.R(2) = Center + (Center - BoadFileModule.TFDT.R(2))
                    End If
                Case 11
                Case 12

                Case 15
                Case 16
            End Select
        Else
            Select Case BoadFileModule.TFDT.typ
                Case 1
                    ' In the Y branch, type 1 reflects R(1) and R(3) with the same 2*Center - y
                    ' formula, and its endpoints are not swapped as they are for type 5.
                    BoadFileModule.TFDT.R(1) = Center + (Center - BoadFileModule.TFDT.R(1))
                    BoadFileModule.TFDT.R(3) = Center + (Center - BoadFileModule.TFDT.R(3))
                Case 3, 17, 14, 2, 10, 13
                    BoadFileModule.TFDT.R(1) = Center + (Center - BoadFileModule.TFDT.R(1))
                    If BoadFileModule.TFDT.typ = 13 Then
                        Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                        Dim b(64) As Integer
                        M1 = WW1(0).L(0)
                        M2 = WW1(0).L(1)
                        For c = WW1(0).L(0) To WW1(0).L(1)
                            b(c + 1) = WW1(0).L(c + 1)
                        Next
                        c = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(0)
                        wind = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(1)
                        WW1(0).L(0) = wind
                        WW1(0).L(1) = c
                        For c = WW1(0).L(0) To WW1(0).L(1)
                            WW1(0).L(c + 1) = b(M2 + 1)
                            M2 = M2 - 1
                        Next
                        Declare_Nclstd.PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ElseIf BoadFileModule.TFDT.typ = 17 Then
                        BoadFileModule.TFDT.R(2) = 2 * PI - BoadFileModule.TFDT.R(2)
                        ' Any non-negative R(6) becomes -1, and a value that is already negative
                        ' keeps its sign.
                        If BoadFileModule.TFDT.R(6) >= 0 Then   'ARC径設定の符号を保持
                            BoadFileModule.TFDT.R(6) = -1.0#
                        End If
                        If PartEx <= 0 Then Exit Sub
                        TD = BoadFileModule.TFDT
                        PTR = BoadFileModule.TFDT.R(7) '形状の分割を用いる場合
                        If BoadFileModule.TFDT.IID = 11 Then
                            c = 0
                        Else
                            c = 1
                        End If
                        wind = MrrPart(flg, PTR, c, MR)
                        BoadFileModule.TFDT = TD
                        If wind > 0 Then BoadFileModule.TFDT.R(7) = PTR
                    Else
                        If BoadFileModule.TFDT.typ = 2 Then
                            For c = 1 To BoadFileModule.DC_TBL(0).cd - 1
                                If BoadFileModule.TFDT.DCD = BoadFileModule.DC_TBL(c).cd Then
                                    DCX = BoadFileModule.DC_TBL(c)
                                    If DCX.typ = 15 Then
                                        MR = True
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Case 4
                    BoadFileModule.TFDT.R(1) = Center + (Center - BoadFileModule.TFDT.R(1)) '点位置のミラー

                    ' For a Y reflection each angle becomes 2π - a, and the two are swapped so
                    ' that the sweep direction stays consistent.
                    BoadFileModule.TFDT.R(3) = 2.0# * PI - BoadFileModule.TFDT.R(3)
                    BoadFileModule.TFDT.R(4) = 2.0# * PI - BoadFileModule.TFDT.R(4)
                    w2 = BoadFileModule.TFDT.R(3)
                    BoadFileModule.TFDT.R(3) = BoadFileModule.TFDT.R(4)
                    BoadFileModule.TFDT.R(4) = w2
                Case 5
                    BoadFileModule.TFDT.R(1) = Center + (Center - BoadFileModule.TFDT.R(1))
                    BoadFileModule.TFDT.R(3) = Center + (Center - BoadFileModule.TFDT.R(3))
                    ' After reflecting both Y values, the endpoints (R(0),R(1)) and (R(2),R(3))
                    ' are exchanged.
                    w2 = BoadFileModule.TFDT.R(0)
                    BoadFileModule.TFDT.R(0) = BoadFileModule.TFDT.R(2)
                    BoadFileModule.TFDT.R(2) = w2
                    w2 = BoadFileModule.TFDT.R(3)
                    BoadFileModule.TFDT.R(3) = BoadFileModule.TFDT.R(1)
                    BoadFileModule.TFDT.R(1) = w2

                Case 6
                    TD = BoadFileModule.TFDT
                    If PartEx <> 2 Then
                        If BoadFileModule.TF_DT(DP + 1).IID = 9 Then
                            PTR = BoadFileModule.TF_DT(DP + 1).R(0)
                        Else
                            PTR = DP + 1
                        End If
                        BoadFileModule.TFDT = BoadFileModule.TF_DT(PTR)
                    Else
                        BoadFileModule.TFDT = BoadFileModule.BTF_DT(DP + 1)
                    End If
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    For c = 0 To 63
                        If WW1(0).c(c) = 0 Then Exit For
                    Next
                    BoadFileModule.TFDT = TD
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    w2 = (WW1(0).R(4) + WW1(0).R(5)) * c - WW1(0).R(5)
                    ' Here the anchor moves forward by w2 along the original angle before Y is
                    ' reflected, and the angle becomes π - a.
                    WW1(0).R(0) = WW1(0).R(0) + w2 * Cos(WW1(0).R(2))
                    WW1(0).R(1) = Center + (Center - WW1(0).R(1)) - w2 * Sin(WW1(0).R(2))
                    WW1(0).R(2) = PI - WW1(0).R(2)
                    If BoadFileModule.TF_IX(BoadFileModule.TFDT.L).L_ZOK <> 11 And BoadFileModule.TF_IX(BoadFileModule.TFDT.L).L_ZOK <> 21 Then
                        If WW1(0).L(0) = 0 Then
                            WW1(0).L(0) = 1
                        Else
                            WW1(0).L(0) = 0
                        End If
                    End If
                    Declare_Nclstd.PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    ' Any non-negative R(7) is set to -1 after the record is written back.
                    If BoadFileModule.TFDT.R(7) >= 0 Then
                        BoadFileModule.TFDT.R(7) = -1.0#
                    End If
                Case 7
                Case 8

                Case 9
                    BoadFileModule.TFDT.R(1) = Center + (Center - BoadFileModule.TFDT.R(1))
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                    If WW1(0).L(0) = 0 Then
                        BoadFileModule.TFDT.R(3) = Center + (Center - BoadFileModule.TFDT.R(3))
                    End If
                Case 11
                Case 12

                Case 15
                Case 16
            End Select
        End If
    End Sub

    ''' <summary> 
    ''' 対称図形
    ''' </summary>
    ''' <param name="flg">1:mrr</param>
    ''' <param name="DP">ｼﾝﾎﾞﾙ位置(相対位置)</param>
    ''' <param name="sf">0以外:全展開()</param>
    ''' <param name="MR">対称図形フラグ</param>
    ''' <returns>0:未実施 1:対称図形成功</returns>
    Public Function MrrPart(ByRef flg As Short, ByRef DP As Single, ByRef sf As Short, ByRef MR As Boolean) As Short
        ' Any failing statement is skipped and execution continues, so a bad index can leave
        ' partly written entries while the function still returns its current value.
        On Error Resume Next

        Dim i As Integer
        Dim k As BFIndex_MODULE.BFIndex
        Dim r As Boolean
        Dim S0 As Short
        Dim S1, S2 As Short
        Dim mrr As Boolean
        Dim PTR1 As Single
        Dim PTR2 As Integer
        Dim SM1, SM2 As Integer
        Dim c, PX As Integer

        MrrPart = 0

        If flg = 0 Then Exit Function

        mrr = False
        ' S1 is the slot pair copied from and S2 the slot pair filled: sf above 0 copies slot 0
        ' into slot 1, and otherwise slot 1 into slot 0.
        If sf > 0 Then
            S1 = 0
            S2 = 1
        Else
            S1 = 1
            S2 = 0
        End If

        ' Index entry 0 is a header: EP(0) is the next free record position and SP(0) the next
        ' free index position.
        Dim EP As Single = BoadFileModule.BF_IX(0).EP(0)
        ' Ki is the number of records in the source range; for example, SP 40 and EP 44 give 5.
        Dim Ki As Integer = BoadFileModule.BF_IX(DP).EP(S1) - BoadFileModule.BF_IX(DP).SP(S1) + 1
        EP = BoadFileModule.BF_IX(0).EP(0)
        Dim SMax As Single = BoadFileModule.BF_IX(0).SP(0)
        ' Reserving the next index entry comes first, so the new entry is placed at the old SP(0).
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.SetSP(0, 0, SMax + 1.0!)
        k = BoadFileModule.BF_IX(DP)
        k.flg = 0
        ' The new entry is a copy of the source entry with flg cleared and its S2 range starting
        ' at the first free record.
        k.SP(S2) = EP
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.SetAt(SMax, k)
        'ﾊﾟｰﾄの追加
        MrrPart = 1
        ' The header's free pointer moves past the Ki records that the loop below writes from EP
        ' onward.
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.SetEP(0, 0, EP + Ki)

        r = False
        If mrr Then
            Ki = DP
            DP = PTR1
            PTR1 = BoadFileModule.BF_IX(Ki).SP(1)
        End If
        'ﾊﾟｰﾄの移動
        For i = BoadFileModule.BF_IX(DP).SP(S1) To BoadFileModule.BF_IX(DP).EP(S1)
            BoadFileModule.TFDT = BoadFileModule.BTF_DT(i)
            If Not mrr Then
                ' Center 0 reflects in the part's local coordinates, and PartEx 2 makes type-6
                ' records read their companion from BTF_DT.
                Mrr_TFDT(flg, i, 0.0!, MR, 2) 'DPを指定

                ' r becomes True once any record sets MR and stays True for the rest of the loop.
                If r = False Then
                    r = MR
                End If
                S0 = BoadFileModule.TFDT.L
                ' Layer numbers below 256 are passed through CNVT, and 256 and above are kept as
                ' they are.
                If S0 < 256 Then S0 = CNVT(S0)
                BoadFileModule.TFDT.L = S0
            Else
                If BoadFileModule.TFDT.typ = 13 Then
                    BoadFileModule.BTFDT = BoadFileModule.BTF_DT(PTR1 + PTR2)
                    BoadFileModule.BTFDT.R(0) = BoadFileModule.TFDT.R(0)
                    BoadFileModule.BTFDT.R(1) = BoadFileModule.TFDT.R(1)
                    Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.BTFDT, WW1(0))
                    Dim b(64) As Integer
                    SM1 = WW1(0).L(0)
                    SM2 = WW1(0).L(1)
                    For c = WW1(0).L(0) To WW1(0).L(1)
                        b(c + 1) = WW1(0).L(c + 1)
                    Next
                    c = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(0)
                    PX = BoadFileModule.PL_TBL(0).PNo - WW1(0).L(1)
                    WW1(0).L(0) = PX
                    WW1(0).L(1) = c
                    For c = WW1(0).L(0) To WW1(0).L(1)
                        WW1(0).L(c + 1) = b(SM2 + 1)
                        SM2 = SM2 - 1
                    Next
                    Declare_Nclstd.PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
                End If
            End If
            ' Each mirrored record is appended at EP, so the copies keep the source order.
            DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfdt.SetAt(EP, BoadFileModule.TFDT)
            EP += 1
            PTR2 += 1
        Next i
        If MrrPart = 1 Then
            ' DP is passed by reference, so the caller receives the new index position through it.
            DP = SMax
        End If

        'ｼﾝﾎﾞﾙの修正
        Dim BX As BFIndex_MODULE.BFIndex = (DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.GetAt(DP))
        ' EP has moved one past the last written record, so EP - 1 closes the new range.
        BX.EP(S2) = EP - 1.0!
        If flg = 1 Then
            ' X bounds are negated and reordered so that x1 stays at or below x2; for example,
            ' -3..5 becomes -5..3.
            BX.x1(S2) = -BX.x1(S1)
            BX.x2(S2) = -BX.x2(S1)
            If BX.x1(S2) > BX.x2(S2) Then
                SMax = BX.x1(S2)
                BX.x1(S2) = BX.x2(S2)
                BX.x2(S2) = SMax
            End If
            BX.y1(S2) = BX.y1(S1)
            BX.y2(S2) = BX.y2(S1)
            BX.mx(S2) = -BX.mx(S1)
            BX.my_Renamed(S2) = BX.my_Renamed(S1)
        ElseIf Not mrr Then
            ' Y bounds are negated and reordered in the same way, while the X values are copied
            ' unchanged.
            BX.y1(S2) = -BX.y1(S1)
            BX.y2(S2) = -BX.y2(S1)
            If BX.y1(S2) > BX.y2(S2) Then
                SMax = BX.y1(S2)
                BX.y1(S2) = BX.y2(S2)
                BX.y2(S2) = SMax
            End If
            BX.x1(S2) = BX.x1(S1)
            BX.x2(S2) = BX.x2(S1)
            BX.mx(S2) = BX.mx(S1)
            BX.my_Renamed(S2) = -BX.my_Renamed(S1)
        End If
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Bfix.SetAt(DP, BX)
        ' MR is overwritten with the combined result of all records in the part.
        MR = r

    End Function

End Module
