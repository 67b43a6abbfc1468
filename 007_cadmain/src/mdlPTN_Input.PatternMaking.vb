' Supports interactive pattern entry on a board. Input points are snapped to the pins in cntb or
' to the grid, and an optional 45-degree bend is computed. MakeData then turns each step into a
' land record (MakeLand) and line records (MakeLine) in the temporary array irec, with crec as the
' next free index, and checks them through ChkTemp when drcmod is on. TFDT_PATTERN_set later
' writes irec into the board file after the tables of multi-lines picked earlier (mrctb or rctb),
' registers the change for undo and resets crec to 0. The routines share module state (crec, irec,
' prepno, pfirst/psecond, crctb/rctb, cmrctb/mrctb), so prepno must always hold the P_No of the
' last accepted segment.
Option Strict Off
Option Explicit On
Imports System.Math
Imports Common
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Module mdlPTN_Input
    '----- pattern data move block : start ------------------------------
    '
    '----- pattern data move block : end --------------------------------
    '    pattern input point data structure...
    'UNDO関連  ==

    '''<summary>
    '''  終点がピン上にあるか確認する
    '''  </summary>
    Private Function CheckLEnd(ByRef PNo As Short, ByRef X As Double, ByRef Y As Double, ByRef id As Integer) As Boolean
        ' The search runs only when CheckLBgn accepts the point; the matching pin is then looked
        ' up at the coordinates CheckLBgn leaves in sx/sy.
        CheckLEnd = False
        ' The work is done on copies, so the caller's X and Y change only when a live pin entry
        ' lies within 0.01 in both axes.
        Dim sx As Double = X
        Dim sy As Double = Y
        If Not CheckLBgn(PNo, sx, sy) Then Return False 'start自体に無ければfalse
        For i As Short = 0 To ccntb - 1
            ' Entries flagged cnflg (cancelled) or -1 are skipped, the same filter used by
            ' CheckMoveEnd and GetMinPoint.
            If cntb(i).F <> cnflg And cntb(i).F <> -1 Then
                If Abs(sx - cntb(i).X) < 0.01 And Abs(sy - cntb(i).Y) < 0.01 Then
                    X = cntb(i).X
                    Y = cntb(i).Y
                    id = i
                    CheckLEnd = True
                    Exit For
                End If
            End If
        Next
    End Function
    '''<summary>
    '''  最小移動距離を求める点を抽出する
    '''  </summary>
    Private Function CheckMoveEnd(ByRef PNo As Short, ByRef X As Double, ByRef Y As Double) As Boolean
        'X,Y = 入力点, tcd = index
        CheckMoveEnd = False
        ' Scans every live pin for the one nearest the input point by Manhattan distance, and
        ' stops early when the point lies inside a pin's pad radius.
        Dim dlt As Single
        Dim mndt As Single
        Dim tcd As Short
        Dim pinno As Short
        Dim ii As Short
        Dim minc As Short
        Dim cd As Short
        ' Receives space information from GetLandInfo; only element 0 is passed on to the DRC code
        ' lookup.
        Dim spcinf(31) As Integer
        '
        mndt = 99999
        For i As Short = 0 To ccntb - 1
            'キャンセルピンを除く
            If cntb(i).F = cnflg Then Continue For
            If cntb(i).F = -1 Then Continue For
            '
            dlt = Abs(X - cntb(i).X) + Abs(Y - cntb(i).Y)
            ' A negative cd is not a pad code itself; the real code is derived from the land
            ' information and the layer number PNo.
            If cntb(i).cd < 0 Then
                Call GetLandInfo(cntb(i).NO, cntb(i).rc, ii, pinno, minc, spcinf)
                cd = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcSpcDcd(-cntb(i).cd, pinno, minc, spcinf(0), PNo)
            Else
                cd = cntb(i).cd
            End If

            ' Being inside a pad wins at once: mndt is forced to 0 so the snap below always
            ' happens for this pin.
            If CheckInPos(dlt, cd) Then
                mndt = 0
                tcd = i
                Exit For
            End If
            If dlt < mndt Then
                mndt = dlt
                tcd = i
            End If
        Next
        ' Outside every pad, the point snaps only when the nearest pin is less than 1 unit away.
        ' The 0.7 example snaps, but a distance of 1.2 leaves X/Y untouched and returns False.
        If mndt < 1 Then
            X = cntb(tcd).X
            Y = cntb(tcd).Y
            CheckMoveEnd = True
        End If
    End Function
    '''<summary>
    '''  ピン上に位置するか確認する
    '''  </summary>
    Private Function CheckInPos(ByRef dd As Single, ByRef cd As Short) As Boolean
        '　return = True/dd位置,False/dd外
        CheckInPos = True
        ' DC_TBL(0).cd holds the number of entries. The result is True when any entry with the
        ' same code has R(0) greater than dd, for example cd 5 with R(0) = 0.8 and dd = 0.5.
        For i As Short = 1 To DC_TBL(0).cd
            If cd = DC_TBL(i).cd Then
                If dd < DC_TBL(i).R(0) Then
                    Exit Function
                End If
            End If
        Next
        CheckInPos = False
    End Function
    '''<summary>
    '''  45度補正した座標データを作成する
    '''  </summary>
    '''<param name="p1">入力:補正開始点</param>
    '''<param name="P2">入出力:補正終点</param>
    '''<param name="pt">出力:補正座標</param>
    '''<param name="fg">入力:補正開始点フラグ 1/開始点</param>
    '''<param name="B2">入力:補正終点 (フラグで補正終点が無い場合)</param>
    Private Sub MakeHosei(ByRef p1 As Pnt, ByRef P2 As Pnt, ByRef pt As Pnt, ByRef fg As Short, ByRef B2 As Pnt)
        Dim hoseilen As Single
        Dim w_r As Double
        Dim idx As Short
        Dim dx As Single
        Dim dy As Single

        ' 99999 in pt.X is the marker for "no bend point", and it stays there on every early exit
        ' and in the 3/4 modes.
        pt.X = 99999 ' 表示なしを意味する
        ' With a grid whose X and Y pitches differ, a diagonal would leave the grid, so no
        ' correction is made.
        If GRID_SW = 1 And Abs(GX - GY) > 0.001 Then Exit Sub 'X-Y間隔が異なる場合45度補正しない
        dx = Abs(p1.X - P2.X)
        dy = Abs(p1.Y - P2.Y)
        ' Nothing to correct when the move is already horizontal, vertical or exactly 45 degrees
        ' (dx equal to dy).
        If dx < 0.001 Or dy < 0.001 Or Abs(dx - dy) < 0.001 Then Exit Sub '補正不要
        '<=== 93/09/07
        Dim holDEF_ As Short
        ' HOSEI is changed temporarily for mode 3 and must be restored at the end, otherwise the
        ' user's mode setting would be lost.
        holDEF_ = HOSEI
        If HOSEI = 3 Then '形状不明の場合
            If fg = 1 Then '開始点で補正の場合
                '終点(従点)はY軸に
                HOSEI = 2
            End If
            If fg = 2 Then
                '開始点(主点)はY軸に
                HOSEI = 1
            End If
        End If
        '>==========
        Select Case HOSEI
            ' Mode 1 goes diagonal first and then straight: p1 = (0,0), P2 = (3,5) gives dx = 3 <
            ' dy = 5, so pt = (3,3), then a vertical run to (3,5).
            Case 1
                If dx < dy Then
                    pt.X = P2.X
                    pt.Y = p1.Y + dx * Sign(P2.Y - p1.Y)
                Else
                    pt.Y = P2.Y
                    pt.X = p1.X + dy * Sign(P2.X - p1.X)
                End If
            ' Mode 2 goes straight first and then diagonal: the same points give pt = (0,2), and
            ' the 45-degree leg runs from there to (3,5).
            Case 2
                If dx < dy Then
                    pt.X = p1.X
                    pt.Y = P2.Y - dx * Sign(P2.Y - p1.Y)
                Else
                    pt.Y = p1.Y
                    pt.X = P2.X - dy * Sign(P2.X - p1.X)
                End If
            ' Modes 3 and 4 move the end point P2 itself to the nearest of 0, 45 or 90 degrees
            ' instead of adding a bend point. dx and dy are both positive here, so the angle lies
            ' in (0, pi/2) and idx lies in 0..3.
            Case 3, 4
                w_r = Atan(dy / dx)
                ' Example: dx = 4 and dy = 2 give Atan(0.5) = 0.464 rad; divided by pi/8 (0.393)
                ' that is 1.18, so idx = 1 and the move becomes diagonal.
                idx = Int(Abs(w_r) / (PI / 8))
                Select Case idx
                    Case 0
                        P2.Y = p1.Y
                    Case 1, 2
                        ' The diagonal length is the mean of dx and dy: 3 in the example, so P2
                        ' becomes p1 + (3,3) with each sign taken from the original direction.
                        hoseilen = (dx + dy) / 2
                        If GRID_SW = 1 Then
                            ' On a grid the length is floored to a whole pitch, with a 0.001
                            ' tolerance: 3 stays 3 with GX = 0.5 but becomes 2 with GX = 2.
                            hoseilen = Int((hoseilen + 0.001) / GX) * GX
                        End If
                        Dim tx As Single
                        Dim ty As Single
                        tx = p1.X + hoseilen * Sign(P2.X - p1.X)
                        ty = p1.Y + hoseilen * Sign(P2.Y - p1.Y)
                        P2.X = tx : P2.Y = ty
                    Case 3
                        P2.X = p1.X
                    Case Else
                End Select
        End Select
        ' Restores the mode saved before the mode-3 remapping.
        HOSEI = holDEF_ '93/09/07>
    End Sub
    '--------------------------------------------------------------------------------
    Private Sub AdjustPoint(ByRef px As Double, ByRef py As Double)
        ' Rounds a point to the nearest grid node, measured from the grid origin TF_IX(0).KGX/KGY.
        ' Example: GX = 0.5, origin 0.1, px = 1.37 gives rx = 1.27, Int(1.52 / 0.5) = 3, so rx =
        ' 1.5 and px = 1.6.
        Dim rx, ry As Single
        '
        If GRID_SW <> 1 Then Exit Sub
        rx = px - TF_IX(0).KGX
        ry = py - TF_IX(0).KGY
        rx = Int((rx + GX / 2) / GX) * GX
        ry = Int((ry + GY / 2) / GY) * GY
        px = rx + (TF_IX(0).KGX) : py = ry + (TF_IX(0).KGY)
    End Sub
    ''' <summary>
    ''' Rounds a value up to the next multiple of the X or Y pitch; exact multiples stay as they are
    ''' because of the 0.0001 tolerance. Example with a pitch of 0.5: 1.0 stays 1.0 and 1.1 becomes
    ''' 1.5. Unlike AdjustPoint, the grid origin is not applied here.
    ''' </summary>
    Private Function AdjustGrid(ByRef a As Single, ByRef F As Boolean) As Single
        '　a  = 対象値
        '　F  = True / X座標値 , False / Y座標値
        '　ret= GRID補正値
        Dim gv As Single
        '
        If GRID_SW <> 1 Then Return a
        If F = True Then
            gv = GX
        Else
            gv = GY
        End If
        Return (Int((a - 0.0001) / gv) + 1) * gv
    End Function
    '--------------------------------------------------------------------------------
    Private Sub SetPoint(ByRef X As Double, ByRef Y As Double)
        ' Sets both rubber-band points to the same place, so CheckDup reports a duplicate until
        ' psecond moves.
        pfirst.X = X : pfirst.Y = Y
        psecond.X = pfirst.X : psecond.Y = pfirst.Y
        f_refresh = True
    End Sub
    Private Sub SetMPoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        ' Stores the two ends of a multi-line preview. pfirst.X gets the 99999 marker so that the
        ' single-point rubber band is not drawn.
        pmulti(0).X = x1 : pmulti(0).Y = y1
        pmulti(1).X = x2 : pmulti(1).Y = y2
        pfirst.X = 99999
        f_refresh = True
    End Sub
    Private Sub ResetMPoint()
        pfirst.X = 99999
        f_refresh = True
    End Sub
    ''' <summary>
    ''' Returns True (accept) unless DRC mode is active outside push mode and ChkTemp reports a
    ''' problem with the record at crec.
    ''' </summary>
    Private Function CheckVia()
        CheckVia = True
        '初期ラインチェック
        If pusher = False And drcmod = True Then
            ' The two map updates here are mirrored after ChkTemp, with the first arguments
            ' swapped between rctb and mrctb, so the state set up for the check is undone
            ' afterwards.
            DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, crctb, rctb)   'DRC情報セーブ
            If cmrctb > 0 Then DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(2, cmrctb, mrctb)
        End If
        If pusher = False And drcmod = True Then
            If ChkTemp(crec, crec, False) Then
                CheckVia = False
            End If
        End If
        If pusher = False And drcmod = True Then
            If cmrctb > 0 Then DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, cmrctb, mrctb)
            DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(2, crctb, rctb)
        End If
    End Function
    '---------------------------------------------------------------------------
    '   Point position Node check
    '---------------------------------------------------------------------------
    Private Function CheckDup() As Short
        'Return = -1:同一点座標
        '         0 :正常座標
        '          1:正常座標(CLRON時)
        If Abs(psecond.X - pfirst.X) < 0.01 And Abs(psecond.Y - pfirst.Y) < 0.01 Then
            ' The default for coincident points is -1. It becomes 1 only for sub-command 1 or 5
            ' when more than one point is entered, patmod is 0, sigcr is set and the signal group
            ' id is 10 or more.
            CheckDup = -1
            If PTN_SubCmd = 1 Or PTN_SubCmd = 5 Then
                If cpnt > 1 Then
                    If patmod = 0 Then
                        If sigcr <> -1 Then
                            If sgid >= 10 Then CheckDup = 1 : Exit Function
                        End If
                    End If
                End If
            End If
        Else : CheckDup = 0
        End If
    End Function
    '---------------------------------------------------------------------------
    Private Function MakeData(ByRef btn As Short, ByRef pe As Pnt, ByRef PM As Pnt, Optional ByRef sl As Boolean = False) As Integer
        '　btn = Mousebutton, pe = end,  PM = mid
        '  sl : true / first segment           '99/11/19
        Dim lx, ly As Double
        ' Mouse button 1 places the segment on CUR_SOU_NO and any other button places it on
        ' PER_SOU_NO.
        Dim lay As Short
        Dim retrec As Integer
        '
        MakeData = -1 'index未設定時
        ' retrec is the first new record index; it is both the return value and the rollback
        ' point.
        retrec = crec
        If btn = 1 Then
            lay = CUR_SOU_NO
        Else
            lay = PER_SOU_NO
        End If
        ' Each new segment starts at the last accepted input point.
        lx = ipnt(cpnt - 1).X : ly = ipnt(cpnt - 1).Y
        ' A land record is inserted when the segment changes to a layer with a different P_No than
        ' the previous one. This applies after the first record, or for the first segment when sl
        ' is set.
        If crec > 0 Or sl Then
            If TF_IX(lay).PNo <> prepno Then         '現在のセグメントのP_No.と
                ' If the land is rejected, MakeData returns -1. crec has not advanced, so the land
                ' record left at irec(crec) is overwritten by the next write.
                If Not MakeLand(lay, lx, ly) Then Exit Function
            End If
        End If
        ' Without a mid point (marker 99999) one line is made; otherwise two lines are made
        ' through PM.
        If PM.X = 99999 Then
            Call MakeLine(lay, lx, ly, pe.X, pe.Y, 0, 0)
        Else
            Call MakeLine(lay, lx, ly, PM.X, PM.Y, 0, 0)
            Call MakeLine(lay, PM.X, PM.Y, pe.X, pe.Y, 0, 0)
        End If
        If pusher = False And drcmod = True Then
            ' The whole new run retrec..crec-1 is checked together. On rejection crec is rolled
            ' back so that the land and the lines are all dropped, and -1 is returned.
            If ChkTemp(retrec, crec - 1, True) Then
                crec = retrec
                Exit Function
            End If
        End If
        ' Updated only on success, so the next call compares against the last accepted layer.
        prepno = TF_IX(lay).PNo '前回のP_Noを更新
        MakeData = retrec ' indexもどり
    End Function
    ''' <summary>
    ''' Builds a type-13 record at (X,Y) covering a range of P_No values, and keeps it only when
    ''' CheckVia accepts it. The return value tells whether it was kept.
    ''' </summary>
    Private Function MakeLand(ByRef LNO As Short, ByRef X As Double, ByRef Y As Double) As Boolean
        Dim dfld As New DataFld
        '
        dfld.Initialize()
        ReDim_UTILITY.DoReDim(irec, crec, True)
        irec(crec).flg = 1
        irec(crec).IID = 2
        irec(crec).L = &H110
        irec(crec).GNO = 0
        irec(crec).RID = 1
        irec(crec).typ = 13
        irec(crec).POJ = 1
        irec(crec).SGN = sgid
        irec(crec).DCD = stack_cd
        dfld.rno(0) = X : dfld.rno(1) = Y
        ' LNO = -1 spans every P_No from 1 to PL_TBL(0).PNo - 1. Otherwise the range runs between
        ' the previous segment's P_No and the new layer's P_No, in ascending order.
        If LNO = -1 Then 'INDEX未設定
            dfld.INO(0) = 1                '開始
            dfld.INO(1) = PL_TBL(0).PNo - 1 '終了
        Else
            Dim p_No As Short
            p_No = TF_IX(LNO).PNo
            If p_No < prepno Then
                dfld.INO(0) = p_No          '開始
                dfld.INO(1) = prepno        '終了
            Else
                dfld.INO(0) = prepno        '開始
                dfld.INO(1) = p_No          '終了
            End If
        End If
        '   void を初期化
        For i As Short = 1 To PL_TBL(0).PNo - 1
            dfld.INO(1 + i) = 0 '空白
        Next
        Dim fg As Boolean      '必須pNo設定済みフラグ
        Dim sw As Short
        Dim pNo As Short
        fg = False
        ' Slot values: 3 for P_No entries whose P_ZOK is not 2, and for range ends when POJ is not
        ' 2; 0 for inner entries when POJ is not 2; 2 for entries with POJ = 2, raised to 1 when
        ' the layer's L_ZOK matches the signal group.
        For pNo = dfld.INO(0) To dfld.INO(1)
            If PL_TBL(pNo).P_ZOK = 2 Then
                sw = GetLayer(pNo)
                If TF_IX(sw).POJ = 2 Then
                    dfld.INO(1 + pNo) = 2
                    Select Case sgid
                        ' For group 10, only the first layer in the range with L_ZOK from 61 to 90
                        ' is marked, guarded by fg.
                        Case 10
                            If fg = False And (TF_IX(sw).L_ZOK >= 61 And TF_IX(sw).L_ZOK <= 90) Then
                                dfld.INO(1 + pNo) = 1    '必須pNoセット
                                fg = True
                            End If
                        ' Groups 11 to 39 (and 41 to 69 below) match L_ZOK exactly 50 higher; for
                        ' example, sgid 12 requires L_ZOK 62.
                        Case 11 To 39
                            If TF_IX(sw).L_ZOK = sgid + 50 Then
                                dfld.INO(1 + pNo) = 1    '必須pNoセット
                            End If
                        Case 40
                            If TF_IX(sw).L_ZOK >= 91 And TF_IX(sw).L_ZOK <= 120 Then
                                dfld.INO(1 + pNo) = 1    '必須pNoセット
                            End If
                        Case 41 To 69
                            If TF_IX(sw).L_ZOK = sgid + 50 Then
                                dfld.INO(1 + pNo) = 1    '必須pNoセット
                            End If
                    End Select
                Else
                    If pNo = dfld.INO(0) Or pNo = dfld.INO(1) Then
                        dfld.INO(1 + pNo) = 3
                    Else
                        dfld.INO(1 + pNo) = 0
                    End If
                End If
            Else
                dfld.INO(1 + pNo) = 3
            End If
        Next
        ' INO(34) is always set to -1 as the end mark, after the per-P_No slots.
        dfld.INO(34) = -1 'END_MARK
        '
        PUTFIELD_TFDT(irec(crec), dfld)
        Dim reject As Boolean
        ' CheckVia checks irec(crec) before crec is advanced.
        reject = CheckVia()
        '
        If reject Then crec += 1
        MakeLand = reject
    End Function
    '--------------------------------------------------------------------------------
    'LAYER & X , Y to x2,y2 間のレコードを作成する
    Private Sub MakeLine(ByRef LNO As Short, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, Optional ByVal R1 As Single = 0, Optional ByVal r2 As Single = 0)
        ' Appends one type-1 line record on layer LNO with the current D_code and always advances
        ' crec. The DRC check is left to the caller (MakeData).
        Dim dfld As New DataFld
        dfld.Initialize()
        ReDim_UTILITY.DoReDim(irec, crec, True)
        irec(crec).flg = 1
        irec(crec).IID = 2
        irec(crec).L = LNO
        irec(crec).GNO = 0
        irec(crec).RID = 1
        irec(crec).typ = 1
        irec(crec).POJ = 1
        irec(crec).SGN = sgid
        irec(crec).DCD = D_code
        dfld.rno(0) = x1
        dfld.rno(1) = y1
        dfld.rno(2) = x2
        dfld.rno(3) = y2
        ' A nonzero R1 or r2 sets the flag for that end and stores the radius in rno(4) or rno(6).
        If R1 <> 0 Then                    'TYPE.RとTYPE.Pは同時に存在しない為
            dfld.INO(0) = 1                'TYPE.P = 1
            dfld.rno(4) = R1
        Else
            dfld.INO(0) = 0                'TYPE.P = 0
        End If
        If r2 <> 0 Then                    'TYPE.RとTYPE.Pは同時に存在しない為
            dfld.INO(1) = 1                'TYPE.P = 1
            dfld.rno(6) = r2
        Else
            dfld.INO(1) = 0                'TYPE.P = 0
        End If
        dfld.INO(2) = 0    'RET_PST
        dfld.INO(3) = 0    'INI_PST
        PUTFIELD_TFDT(irec(crec), dfld)
        crec += 1
    End Sub
    '------------------------------------------------------------------------------
    '　１点戻し処理　93/09/28
    '------------------------------------------------------------------------------
    Private Sub OnePntUndo()
        Dim rc1, xc As Integer  'OS-DPSH用 '00/08/13
        Dim brec As Integer
        '
        SetPoint(ipnt(cpnt - 1).X, ipnt(cpnt - 1).Y)       '一点前の座標に戻す
        ' GetSRec gives the first record of the step being undone. The redraw starts one record
        ' earlier when that record is not 0.
        brec = GetSRec() : If brec Then rc1 = brec - 1 Else rc1 = brec 'OS-DPSH用 '00/08/13
        DispTemp(rc1, crec - 1, 1)
        xc = brec
        If rc1 < brec Then DispTemp(rc1, brec - 1, False) 'ADDREC分
        ' Truncating crec drops the undone step's temporary records from irec.
        crec = brec                                   '一点前のR.No. に戻す
        AddLen(False) 'トレース長調整[0002/01/25]
        ' prepno is taken from the layer of the last record that remains, or from bgnpno when none
        ' remain, so that the next MakeData decides correctly whether a land is needed.
        If crec > 0 Then prepno = TF_IX(irec(crec - 1).L).PNo Else prepno = bgnpno
    End Sub
    '---------------------------------------------------------------------------
    '   Pattern data TFDT SET...
    '---------------------------------------------------------------------------
    Private Sub TFDT_PATTERN_set(ByRef nd As Boolean, ByRef undo As Short)
        'undo = 0   :ordinary
        '     = 1,4 :undo 1point
        '     = 5   :multiline(clear)
        '     = 6   :pattern all return
        Dim retcc As Short
        ' Commits the temporary records in irec to the board file and records the change for undo.
        ' undo 0 to 4 deletes the multi-lines listed in mrctb; 5 and 6 re-append the blocks in
        ' rctb.
        Dim RPK As Integer
        Dim pRctb() As RecTbl
        Dim pTfdt() As TFDATA_MODULE.TFDATA
        Dim lcc, dlt As Single
        Dim bdt As Single
        Dim dcnt As Single
        Dim plr As Short
        Dim i, k As Short
        Dim ci As Short
        Dim rno As Short
        Dim ccc As Short
        '
        pRctb = Nothing : pTfdt = Nothing
        ' Any run-time error resumes at the statement after the failing one, so the routine keeps
        ' going.
        On Error GoTo L_OUT
        If crec < 1 And undo < 4 Then Exit Sub  '　該当レコード無し
        If undo <= 4 Then RestoreData()  '再コマンド対応 登録前に戻す
        ' TFDT is saved and put back around CF_TFDT_SET, so the registration command leaves it as
        ' it was.
        BTFDT = TFDT
        CF_TFDT_SET(1, retcc)           'レコード登録コマンド実行処理
        ' If registration is cancelled, the temporary records are discarded.
        If retcc = 2 Then COMMAND_CANCEL(retcc) : crec = 0 : Exit Sub  'データ登録キャンセル
        TFDT = BTFDT
        rno = 273
        ' Writing continues at the EP position and CNT counter stored in TF_IX entry 273; both are
        ' written back through SetEP_CNT after the append.
        lcc = TF_IX(rno).EP
        plr = TF_IX(rno).CNT
        If crec > 0 Then '     暫定
            ' bdt keeps the first write position for the final redraw.
            k = 3 : bdt = lcc
            ' RID marks a record's place in the run: 1 for a single record, 2 for the first, 3 for
            ' the middle ones and 4 for the last; IID is set to 3 for all of them.
            If crec = 1 Then              'add.SEGMENT一個のみ設定される場合
                irec(0).IID = k : irec(0).RID = 1
            Else                                        'add.SEGMENT複数個設定される場合
                irec(0).IID = k : irec(0).RID = 2       'first key
                For i = 1 To crec - 2
                    irec(i).IID = k : irec(i).RID = 3    'middle key
                Next i
                irec(crec - 1).IID = k : irec(crec - 1).RID = 4 'last key
            End If
            ' With nd set, bit 1 of SetNode sets INO(3) on the last record.
            If nd = True Then SetNode(irec(crec - 1), 2) 'add. 93/04/16
        End If
        Select Case undo
            Case 0, 1, 2, 3, 4
                Call Miracle1_Module.DispData(cmrctb, mrctb, 1, 0, 0, True, True, True, 0, -1, -1)
                ci = 0 : ccc = cmrctb
                ' Each picked multi-line block is pushed onto the delete list (dpsh,
                ' SEL_SP/SEL_EP) and updated with mode 0. Its end is found from its start record
                ' bsr through GetOneBlock.
                Do While ccc > 0
                    dpsh += 1
                    ReDim Preserve SEL_SP(dpsh), SEL_EP(dpsh)
                    SEL_SP(dpsh) = mrctb(ci).bsr
                    SEL_EP(dpsh) = GetOneBlock(CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt, FileDataCollection(Of TFDATA_MODULE.TFDATA)).ToArray, mrctb(ci).bsr) '00/10/16
                    Call UpdateData(SEL_SP(dpsh), SEL_EP(dpsh), 0)
                    ci += 1
                    ccc -= 1
                Loop
                apsh += 1
                ReDim Preserve DO_ST(apsh)
                ' The start of the add range is the write position before any irec record is
                ' appended.
                DO_ST(apsh) = lcc
            Case 5, 6 '0001/05/02 ADD multi-line return
                Call Miracle1_Module.DispData(crctb, rctb, 1, 0, 0, True, True, True, 0, -1, -1)
                ' ReDim without Preserve clears the undo arrays, which are then sized for crctb
                ' blocks indexed from 1.
                ReDim DO_ST(crctb), DO_EN(crctb), SEL_SP(crctb), SEL_EP(crctb)
                ReDim pRctb(crctb - 1)
                For ci = 1 To crctb          '多重線のDelete
                    ' Each block is copied out by SetOneBlock and appended again record by record.
                    ' DO_ST and DO_EN keep its new first and last positions, and pRctb keeps them
                    ' for plotting.
                    RPK = SetOneBlock(CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt, FileDataCollection(Of TFDATA_MODULE.TFDATA)).ToArray, rctb(ci - 1).bsr, pTfdt)
                    DO_ST(ci) = lcc      '始点.逆ﾎﾟｲﾝﾀ.set
                    For k = 0 To RPK - 1
                        TFDT = pTfdt(k)
                        ' dlt holds the position before each TFDT_set, so after the loop it is the
                        ' position of the last record written.
                        dlt = lcc
                        TFDT_set(lcc, plr, 0)       'レコード化 該当テーブルSET
                    Next
                    DO_EN(ci) = dlt    '終点.逆ﾎﾟｲﾝﾀ.set
                    With pRctb(ci - 1)      'plot用
                        .fid = 0
                        .bsr = DO_ST(ci) : .ber = DO_EN(ci)
                        .psr = -1 : .PER = -1
                    End With
                    SEL_SP(ci) = rctb(ci - 1).bsr
                    SEL_EP(ci) = GetOneBlock(CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt, FileDataCollection(Of TFDATA_MODULE.TFDATA)).ToArray, rctb(ci - 1).bsr) '00/10/16
                    Call UpdateData(SEL_SP(ci), SEL_EP(ci), 0)
                Next ci
        End Select
        ' The new pattern records are appended after any re-appended blocks; dlt again ends at the
        ' last one.
        For ci = 0 To crec - 1
            TFDT = irec(ci)
            dlt = lcc
            TFDT_set(lcc, plr, 0)
        Next
        CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(rno, lcc, plr, 0)               'ADD
        Select Case undo
            Case 0, 1, 2, 3, 4
                ReDim Preserve DO_EN(apsh)
                DO_EN(apsh) = dlt 'ADD
                ' The undo entry type depends on what happened: delete plus add when blocks were
                ' removed and records were added, delete only, or add only.
                If dpsh > 0 And apsh > 0 Then
                    Call UNDO_REG_DELADD(dpsh, apsh) '00/08/13
                Else
                    If dpsh > 0 Then
                        Call UNDO_REG_DEL(dpsh)              'DELETE
                    Else
                        Call UNDO_REG_ADD(apsh) '00/08/13
                    End If
                End If
            Case 5, 6 '0001/05/02 ADD
                dcnt = crctb
                ' Each re-appended block counts once as a deletion and once as an addition.
                Call UNDO_REG_DELADD(dcnt, dcnt)
                Call Miracle1_Module.DispData(crctb, pRctb, 0, 0, 0, True, True, True, 0, -1, -1) '情報表示
                crctb = 0
        End Select
        'screen display refresh
        If crec > 0 Then
            ReDim pRctb(0)
            pRctb(0).fid = 0 : pRctb(0).bsr = bdt
            pRctb(0).ber = -1 : pRctb(0).psr = -1 : pRctb(0).PER = -1
            ' The new records are redrawn from bdt, and crec is cleared so the next entry starts
            ' with an empty irec.
            Call Miracle1_Module.DispData(1, pRctb, 0, 0, 0, True, True, True, 0, -1, -1) : crec = 0
        End If
        If undo <= 4 Then                  '<=== 93/09/28
            NetUpdate()                    '->net update(netlist)
        End If                             '===> 93/09/28
        Exit Sub

L_OUT:
        Resume Next
    End Sub
    '
    '---------------------------------------------------------------------------
    '   set nodes near new nodes,... 93/04/16
    '---------------------------------------------------------------------------
    Private Sub SetNode(ByRef rec As TFDATA_MODULE.TFDATA, ByRef fg As Short)
        '
        Dim dfld As New DataFld
        '
        dfld.Initialize()
        ' Reads the record's fields, sets INO(2) for bit 0 and INO(3) for bit 1 of fg, and writes
        ' the fields back; other fields are left as they were.
        GETFIELD_TFDT(rec, dfld)
        If (fg And &H1) Then 'bit0
            dfld.INO(2) = 1
        End If
        If (fg And &H2) Then 'bit1
            dfld.INO(3) = 1
        End If
        PUTFIELD_TFDT(rec, dfld)
    End Sub
    '------------------------------------------------------------------------------
    'select Land area or others
    '------------------------------------------------------------------------------
    Private Function CheckPLay(ByRef ly As Short) As Boolean
        'true/パターン入力時使用可能レイヤー  '02/02/07
        CheckPLay = False
        ' Layers &H110 and &H111 are always allowed. Layers below &H100 are allowed only when
        ' their P_No lies strictly between 0 and PL_TBL(0).PNo.
        If ly = &H110 Or ly = &H111 Then      '0002/02/07
            CheckPLay = True
        ElseIf ly < &H100 Then
            If TF_IX(ly).PNo > 0 And TF_IX(ly).PNo < PL_TBL(0).PNo Then
                CheckPLay = True
            End If
        End If
    End Function
    '
    Private Sub GetMinPoint(ByRef Fx As Double, ByRef Fy As Double, ByRef tx As Double, ByRef ty As Double)
        '　Fx/Fy = 現在座標
        '　tx/ty = ピン座標
        Dim dlt As Single
        Dim tempdt As Single
        Dim tcrid As Short
        Dim i As Short
        '
        If patmod = 9 Then Exit Sub
        ' Finds the live pin nearest (Fx,Fy) by Manhattan distance and sets sigtr from it. With
        ' patmod 9 it returns before changing tx, ty or sigtr.
        tempdt = 99999
        For i = 0 To ccntb - 1
            'キャンセルピンを除く
            If cntb(i).F = cnflg Then Continue For
            If cntb(i).F = -1 Then Continue For
            '
            dlt = Abs(Fx - cntb(i).X) + Abs(Fy - cntb(i).Y)
            If dlt < tempdt Then
                tempdt = dlt
                tcrid = i
            End If
        Next
        ' The distance stays 99999 only when no live pin exists. The target is then (0,0), sigtr
        ' keeps its previous value, and DispPin is still called with it.
        If tempdt <> 99999 Then
            tx = cntb(tcrid).X : ty = cntb(tcrid).Y
            sigtr = cntb(tcrid).id
            ' An id of -3 is replaced by the entry's rec value when that value is not -1.
            If (sigtr = -3) Then                              '00/03/22
                If (cntb(tcrid).rec <> -1) Then
                    sigtr = cntb(tcrid).rec            '00/03/22
                End If                                                  'TR-IDが-3の場合でも線上の場合TR-RReturn
            End If                                                      '00/03/22
        Else
            tx = 0 : ty = 0
        End If
        DispPin(sigtr, 1)
    End Sub
    ''' <summary>
    ''' Looks for any pin entry, cancelled ones included, within 0.01 of (X,Y). It returns that
    ''' entry's id (or rec, by the same -3 rule as GetMinPoint), or -9 when none matches.
    ''' </summary>
    Private Function GetPin(ByRef X As Double, ByRef Y As Double) As Integer
        '　X/Y = 指示座標 , *sig = 関連pinあり、trace-id
        '　ret = -9:関連pinなし , IDref_index
        GetPin = -9
        Dim i As Short
        '
        For i = 0 To ccntb - 1
            If Abs(X - cntb(i).X) < 0.01 And Abs(Y - cntb(i).Y) < 0.01 Then
                GetPin = cntb(i).id : Exit For
            End If
        Next
        If GetPin <> -9 Then
            If GetPin = -3 Then                               '00/03/22
                If (cntb(i).rec <> -1) Then
                    GetPin = cntb(i).rec               '00/03/22
                End If                                                  'TR-IDが-3の場合でも線上の場合TR-RReturn
            End If                                                      '00/03/22
        End If
    End Function
    '
    Private Sub PckAll(ByRef X As Double, ByRef Y As Double, ByRef vis As Byte)
        '　vis = Visibility
        ReDim rctb(0)                                              '00/04/19
        ' The DRC pick returns the hit count in crctb. When it is 0, rctb keeps the single element
        ' allocated above.
        crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPckAll(ACT_SOU_NO, vis, CSng(X), CSng(Y))
        If crctb = 0 Then Exit Sub
        ReDim rctb(crctb - 1)
        DRCPCK_GET(rctb(0)) 'DRC IFからコピー
    End Sub
    '
    Public Sub pcklay(ByVal PNo As Short, ByRef X As Double, ByRef Y As Double, Optional ByVal ActS As Boolean = True)
        ReDim rctb(0)                                              '00/04/19
        ' Same pick flow as PckAll, but restricted to layer number PNo.
        crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPckLay(PNo, CSng(X), CSng(Y))
        If crctb = 0 Then Exit Sub
        ReDim rctb(crctb - 1)
        DRCPCK_GET(rctb(0)) 'DRC IFからコピー
    End Sub
    Private Sub MovePart(ByRef rec As TFDATA_MODULE.TFDATA, ByRef X As Single, ByRef Y As Single)
        '目的：VIAの移動を実行する
        Dim dfld As New DataFld
        dfld.Initialize()
        ' Overwrites only the record's position fields rno(0)/rno(1), the same slots where
        ' MakeLand stores the land position.
        GETFIELD_TFDT(rec, dfld)
        dfld.rno(0) = X : dfld.rno(1) = Y
        PUTFIELD_TFDT(rec, dfld)
    End Sub
    Private Sub DeletePshMap(ByRef tpsh() As PshTbl, ByRef tpct As Integer, ByRef psh As PshTbl)
        '目的：配列PSHから指定データを削除する
        Dim i As Short
        Dim prctb(0) As RecTbl
        ' Only the first entry whose od and nd both match is flagged (fg = 1). Its start record od
        ' is then passed to the DRC map as a one-entry table with mode 2.
        For i = 0 To tpct - 1
            If tpsh(i).od = psh.od And tpsh(i).nd = psh.nd Then
                tpsh(i).fg = 1
                With prctb(0)
                    .fid = 0
                    .bsr = psh.od : .ber = -1
                    .psr = -1 : .PER = -1
                End With
                DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(2, 1, prctb)
                Exit For
            End If
        Next
    End Sub
    '-----------------------------------------<<<Pattern MODULE END>>>-----------------------------------------------
End Module
