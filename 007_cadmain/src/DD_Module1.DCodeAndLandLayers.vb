' Resolves drawing parameters for a code and picks which of eight side slots (0 to 7) in a stack's
' ST_TABL row applies to the active contour. D_CD_SET is the entry point. For dtyp 13 it maps a
' stack code to a DC code in that row through GetLandLayer; otherwise it uses the code directly.
' It then reads type, width, height and angle from the DC_TBL entry with that code. GetLandLayer
' and GetLandLayer2 each find the stack row, refill DD_Data_MODULE.WW1(0) from
' BoadFileModule.TFDT, and test contour lines in TF_IX and point entries in Pcnv against it; row 0
' of ST_TABL, DC_TBL, PL_TBL and Pcnv holds the entry count, so scans start at 1, and a slot is
' usable only when its DC value is above 9.
Imports DataSetLibrary.FilePackage

Partial Module DD_Module1

    ''' <summary>
    ''' The outputs atyp, w, h and a are written only when a DC_TBL entry with the resolved code
    ''' exists; otherwise they keep the caller's values. dtyp is only read.
    ''' </summary>
    Public Sub D_CD_SET(ByVal CODE As Integer, ByRef dtyp As Integer, ByRef atyp As Integer, ByRef w As Single, ByRef h As Single, ByRef a As Single)

        Dim PTR As Integer
        Dim IX As Integer
        Dim fc As Integer
        Dim dc As Integer
        Dim ww As Single
        Dim hh As Single
        Dim SCD As Short
        '(<!>)1996-04-09 修正
        If dtyp = 13 Then

            ' Finds the stack row whose SCD equals CODE; the first match is used and ends the
            ' scan.
            For PTR = 1 To BoadFileModule.ST_TABL(0).SCD
                If BoadFileModule.ST_TABL(PTR).SCD = CODE Then
                    SCD = CODE
                    ' GetLandLayer returns a slot from 0 to 7 and does not reassign its ByRef
                    ' argument, so SCD comes back as the stack code.
                    dc = GetLandLayer(SCD)
                    CODE = SCD
                    fc = BoadFileModule.ST_TABL(PTR).DC(dc)

                    ww = 0
                    ' ww is the R(0) of the DC entry in the chosen slot, and stays 0 when that
                    ' slot holds 9 or less.
                    If fc > 9 Then
                        '111006
                        For IX = 1 To BoadFileModule.DC_TBL(0).cd
                            If fc = BoadFileModule.DC_TBL(IX).cd Then Exit For
                        Next IX
                        ww = BoadFileModule.DC_TBL(IX).R(0)
                    End If

                    hh = 0
                    ' When the chosen slot is not slot 7, slot 7's R(0) is also read so the larger
                    ' one wins. For example, chosen R(0) 0.3 against slot 7 R(0) 0.5 gives hh >
                    ' ww, so fc becomes slot 7's code; on a tie the chosen slot is kept.
                    If dc <> 7 Then
                        For IX = 1 To BoadFileModule.DC_TBL(0).cd
                            If BoadFileModule.ST_TABL(PTR).DC(7) = BoadFileModule.DC_TBL(IX).cd Then Exit For
                        Next IX
                        '111006
                        If BoadFileModule.ST_TABL(PTR).DC(7) > 9 Then
                            hh = BoadFileModule.DC_TBL(IX).R(0)
                        End If
                    End If
                    If hh > ww Then
                        fc = BoadFileModule.ST_TABL(PTR).DC(7)
                    End If
                    Exit For
                End If
            Next PTR

        Else
            ' Any other dtyp uses CODE itself as the DC code.
            fc = CODE
        End If

        ' Final lookup of the DC entry. w and h start as R(0) and R(1), and the type cases below
        ' then adjust them.
        For IX = 1 To BoadFileModule.DC_TBL(0).cd
            With BoadFileModule.DC_TBL(IX)
                If .cd = fc Then
                    atyp = BoadFileModule.DC_TBL(IX).typ
                    ' Types above 15 keep only their remainder by 16. For example, 18 becomes 2,
                    ' which the next lines turn into atyp 1 with h equal to w, and 16 becomes 0.
                    If atyp > 15 Then
                        atyp = atyp Mod 16
                    End If
                    w = BoadFileModule.DC_TBL(IX).R(0)
                    h = BoadFileModule.DC_TBL(IX).R(1)
                    ' Types 5 and 6 become 0, and types 2 and 7 become 1. Type 2 also copies R(0)
                    ' into h, so both sizes are equal.
                    If atyp = 5 Or atyp = 6 Then atyp = 0 : Exit For
                    If atyp = 2 Then atyp = 1 : h = BoadFileModule.DC_TBL(IX).R(0) : Exit For
                    If atyp = 7 Then atyp = 1 : Exit For
                    ' Type 8 keeps w and h and also returns R(2) in a.
                    If atyp = 8 Then
                        a = BoadFileModule.DC_TBL(IX).R(2)
                        Exit For
                    End If

                    ' Type 15 clears both sizes and returns R(0) in a. For every other type, a is
                    ' left as the caller passed it.
                    If atyp = 15 Then
                        w = 0
                        h = 0
                        a = BoadFileModule.DC_TBL(IX).R(0)
                        Exit For
                    End If
                    Exit For
                End If
            End With
        Next IX
        '辺 141017
    End Sub

    '**********************************************************
    ' DESCRIPTION   : 指定先(角)は下層に直交する線が必要
    ' DATE          : 2020/02/03
    '**********************************************************
    Public Function GetLandLayer(ByRef Stack As Short) As Short

        ' Returns the slot for the active contour: 0 or 1 for a start or end card, 2 or 3 for a
        ' line at the first or last point, 4 to 6 by the per-point value in WW1(0), or 7 when none
        ' qualifies. It also leaves ACT_SOU_NO at 1 when it was 0.
        Dim i As Short
        Dim lx As Short
        Dim swk As Short

        Dim Layer As Short
        Dim TYP As Short
        Dim PC_IX As Short
        Dim s_ck As Short
        Dim Side_i As Short          '用途 65,19 に対して相手側の記号 
        Dim f_lno As Short
        Dim p_lno As Short

        GetLandLayer = 0
        'DCの位置と軸の位置を調査
        Side_i = 0

        ' Layer selects the ST_TABL row whose DC slots are tested below.
        For Layer = 1 To BoadFileModule.ST_TABL(0).SCD
            If BoadFileModule.ST_TABL(Layer).SCD = Stack Then
                Exit For
            End If
        Next Layer
        '788 
        '----------------------------------------------------------
        Common.Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
        ' TYP is read after a zero ACT_SOU_NO has been changed to 1.
        If FileLyoutModule.ACT_SOU_NO = 0 Then        '無輪郭加工線 
            FileLyoutModule.ACT_SOU_NO = 1
        End If
        TYP = BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK        ' 輪郭の種類直線 OR 円弧
        ' i ends on the Pcnv entry of the active line. The point walk later uses the same index to
        ' skip that entry.
        For i = 1 To FileLyoutModule.Pcnv(0).PNo
            If FileLyoutModule.Pcnv(i).LNO = FileLyoutModule.ACT_SOU_NO Then
                Exit For
            End If
        Next i
        lx = FileLyoutModule.Pcnv(i).PNo   ' 指定された点番号
        ' swk is the last point number, PL_TBL(0).PNo minus one. With PNo 6 the points run 1 to 5,
        ' and L(swk + 1) = L(6) is the last point's value.
        swk = BoadFileModule.PL_TBL(0).PNo - 1

        '-----------------片側（始点終点）が指定
        If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).KASI = 0 Then
            ' A start card (type 4) or end card (type 14) returns slot 0 or 1 at once when three
            ' things hold: the L(0)..L(1) range reaches that end, the end point's value is
            ' positive, and the slot holds a DC.
            If TYP = &H4S Or TYP = &HES Then
                If TYP = &H4S And DD_Data_MODULE.WW1(0).L(0) = 1 And DD_Data_MODULE.WW1(0).L(2) > 0 And BoadFileModule.ST_TABL(Layer).DC(0) > 9 Then
                    Side_i = 0
                    GetLandLayer = Side_i
                    GoTo STP_EXIT
                End If
                If TYP = &HES And DD_Data_MODULE.WW1(0).L(1) = BoadFileModule.PL_TBL(0).PNo - 1 And DD_Data_MODULE.WW1(0).L(BoadFileModule.PL_TBL(0).PNo) > 0 And BoadFileModule.ST_TABL(Layer).DC(1) > 9 Then
                    Side_i = 1
                    GetLandLayer = Side_i
                    GoTo STP_EXIT
                End If
            End If
            ' For a line type at a point inside the L(0)..L(1) range with L(lx + 1) above 0, the
            ' slot follows the point's position: point 1 gives 2, the last point gives 3, and an
            ' inner point maps its value 1, 2 or 3 to slot 5, 6 or 4. An empty slot leaves Side_i
            ' at 0 and falls through to the walk.
            If TYP = &H2S Or TYP = &HCS Or (TYP > 30 And TYP < &H8DS And lx <= swk) Then
                If DD_Data_MODULE.WW1(0).L(0) <= lx And DD_Data_MODULE.WW1(0).L(1) >= lx Then
                    If DD_Data_MODULE.WW1(0).L(lx + 1) > 0 Then
                        If lx = 1 Then
                            If BoadFileModule.ST_TABL(Layer).DC(2) > 9 Then Side_i = 2
                        ElseIf lx = swk Then
                            If BoadFileModule.ST_TABL(Layer).DC(3) > 9 Then Side_i = 3
                        Else
                            Select Case DD_Data_MODULE.WW1(0).L(lx + 1)
                                Case 1
                                    If BoadFileModule.ST_TABL(Layer).DC(5) > 9 Then Side_i = 5
                                Case 2
                                    If BoadFileModule.ST_TABL(Layer).DC(6) > 9 Then Side_i = 6
                                Case 3
                                    If BoadFileModule.ST_TABL(Layer).DC(4) > 9 Then Side_i = 4
                            End Select
                        End If
                        If Side_i > 0 Then
                            GetLandLayer = Side_i
                            GoTo STP_EXIT
                        End If
                    End If
                End If
            Else
                '----------------------------
                'lx は未確定しかない
                '---------------------------------------------------------------
                '始点側が未確定の場合始点より始まり直角な線を捜す第一優先 
                '           線  未確定
                '               / 直角の 曲がり線 確定
                '---------------'--------------------------------
                p_lno = 1
                ' For other types the walk starts at point 1, or at swk when the active line has a
                ' Pcnv entry at the last point.
                For PC_IX = 1 To FileLyoutModule.Pcnv(0).PNo
                    If FileLyoutModule.Pcnv(PC_IX).LNO = FileLyoutModule.ACT_SOU_NO And FileLyoutModule.Pcnv(PC_IX).PNo = swk Then
                        p_lno = swk
                        Exit For
                    End If
                Next PC_IX
                lx = p_lno
            End If
        End If

        f_lno = -1                                                                        ' 最後のnoを記録 
        s_ck = -1
        ' f_lno and s_ck record the line numbers of start (4) and end (14) cards, with -1 meaning
        ' none was found. The scan stops once both have been seen.
        For PC_IX = 1 To FileLyoutModule.Pcnv(0).PNo                              '最終記号の位置捜 
            If FileLyoutModule.Pcnv(PC_IX).L_ZOK = &H4S Then                 '始点 の記号 
                f_lno = FileLyoutModule.Pcnv(PC_IX).LNO                          '輪郭のｎｏ
            End If
            If FileLyoutModule.Pcnv(PC_IX).L_ZOK = &HES Then                 '終点 の記号 
                s_ck = FileLyoutModule.Pcnv(PC_IX).LNO                             '輪郭のｎｏ
            End If
            If f_lno >= 0 And s_ck >= 0 Then Exit For
        Next PC_IX
        PC_IX = i
        p_lno = lx                            'void の点

        ' Visits every point once, starting at lx and wrapping from swk back to 1; with swk 5 and
        ' a start of 3 it visits 3, 4, 5, 1, 2 and then leaves. At each point, the other line-type
        ' entries of non-KASI lines get the same slot rules as above, and at point 1 or swk the
        ' start or end card can give slot 0 or 1.
        Do
            For i = 1 To FileLyoutModule.Pcnv(0).PNo
                If FileLyoutModule.Pcnv(i).PNo = lx And i <> PC_IX Then
                    If FileLyoutModule.Pcnv(i).L_ZOK = &H2S Or FileLyoutModule.Pcnv(i).L_ZOK = &HCS Or (FileLyoutModule.Pcnv(i).L_ZOK > 30 And FileLyoutModule.Pcnv(i).L_ZOK < &H8DS) Then
                        '直線始点と終点の始点と終点に関連するカード 
                        If BoadFileModule.TF_IX(FileLyoutModule.Pcnv(i).LNO).KASI = 0 And (DD_Data_MODULE.WW1(0).L(0) <= FileLyoutModule.Pcnv(i).PNo And DD_Data_MODULE.WW1(0).L(1) >= FileLyoutModule.Pcnv(i).PNo) Then
                            ' The value is read for the point being walked, lx, not for the
                            ' entry's own line.
                            If DD_Data_MODULE.WW1(0).L(lx + 1) > 0 Then
                                If lx = 1 Then  '始点の場合 
                                    If BoadFileModule.ST_TABL(Layer).DC(2) > 9 Then Side_i = 2
                                ElseIf lx = swk Then    '終点の場合 
                                    If BoadFileModule.ST_TABL(Layer).DC(3) > 9 Then Side_i = 3
                                Else
                                    Select Case DD_Data_MODULE.WW1(0).L(lx + 1)
                                        Case 1
                                            If BoadFileModule.ST_TABL(Layer).DC(5) > 9 Then Side_i = 5
                                        Case 2
                                            If BoadFileModule.ST_TABL(Layer).DC(6) > 9 Then Side_i = 6
                                        Case 3
                                            If BoadFileModule.ST_TABL(Layer).DC(4) > 9 Then Side_i = 4
                                    End Select
                                End If
                                If Side_i > 0 Then
                                    GetLandLayer = Side_i
                                    GoTo STP_EXIT
                                End If
                            End If
                        End If
                    End If
                End If
            Next i

            If lx = 1 Then  '始点の場合 
                If f_lno >= 0 Then
                    If BoadFileModule.TF_IX(f_lno).KASI = 0 Then        'error 
                        If DD_Data_MODULE.WW1(0).L(0) = 1 And DD_Data_MODULE.WW1(0).L(2) > 0 And BoadFileModule.ST_TABL(Layer).DC(0) > 9 Then
                            '                 写している線                   DC            大丈夫 
                            Side_i = 0
                            GetLandLayer = Side_i
                            GoTo STP_EXIT
                        End If
                    End If
                End If
            ElseIf lx = swk Then    '終点の場合 
                If s_ck >= 0 Then
                    If BoadFileModule.TF_IX(s_ck).KASI = 0 Then        'error 
                        If DD_Data_MODULE.WW1(0).L(1) = swk And DD_Data_MODULE.WW1(0).L(swk + 1) > 0 And BoadFileModule.ST_TABL(Layer).DC(1) > 9 Then
                            '              写している線                   DC            大丈夫 
                            Side_i = 1
                            GetLandLayer = Side_i
                            GoTo STP_EXIT
                        End If
                    End If
                End If
            End If
            lx = lx + 1
            ' Reaching PL_TBL(0).PNo wraps back to point 1, so only points 1 to swk are walked.
            If BoadFileModule.PL_TBL(0).PNo <= lx Then lx = 1
            If lx = p_lno Then Exit Do
        Loop
        ' No point on the whole walk produced a slot, so slot 7 is the result.
        GetLandLayer = 7
STP_EXIT:
        Exit Function

    End Function

    '**********************************************************
    ' DESCRIPTION   :指定先(角)は下層に直交する線が必要
    ' DATE          : 2020/02/03
    '**********************************************************
    Public Function GetLandLayer2(ByVal Stack As Integer) As Integer
        ' Sets one flag per slot in SDfg and returns the only flagged slot if there is just one.
        ' Otherwise it prefers a slot matching the active line's L_ZOK, then the lowest flagged
        ' slot, then 0. Unlike GetLandLayer it never changes ACT_SOU_NO.
        Dim Layer As Integer
        Dim sLayer As Integer
        Dim SDfg(7) As Byte
        Dim LayerCount As Integer
        Dim s_ck As Integer, i As Integer, w2 As Integer

        GetLandLayer2 = 0

        ' Clears every flag so a slot is set only by the tests below.
        For i = 0 To 7
            SDfg(i) = 0
        Next

        s_ck = BoadFileModule.PL_TBL(0).PNo - 1
        'DCの位置と軸の位置を調査
        For sLayer = 1 To BoadFileModule.ST_TABL(0).SCD
            If BoadFileModule.ST_TABL(sLayer).SCD = Stack Then
                Exit For
            End If
        Next sLayer
        Layer = sLayer

        '788 
        '----------------------------------------------------------
        'DCの位置
        Common.Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
        ' Slot 0 needs a range starting at point 1, a positive value for point 1, and a DC in slot
        ' 0. The flag is then set only if the first TF_IX line (1 to 255) of type 4 has KASI 0.
        ' Slots 1 to 3 repeat this with the end of the range and types 14, 2 and 12.
        If DD_Data_MODULE.WW1(0).L(0) = 1 And DD_Data_MODULE.WW1(0).L(2) > 0 And BoadFileModule.ST_TABL(Layer).DC(0) > 9 Then
            For LayerCount = 1 To 255
                If BoadFileModule.TF_IX(LayerCount).L_ZOK = &H4S Then
                    If BoadFileModule.TF_IX(LayerCount).KASI = 0 Then
                        SDfg(0) = 1
                    End If
                    Exit For
                End If
            Next LayerCount
        End If

        If DD_Data_MODULE.WW1(0).L(1) = s_ck And DD_Data_MODULE.WW1(0).L(BoadFileModule.PL_TBL(0).PNo) > 0 And BoadFileModule.ST_TABL(Layer).DC(1) > 9 Then
            For LayerCount = 1 To 255
                If BoadFileModule.TF_IX(LayerCount).L_ZOK = &HES Then
                    If BoadFileModule.TF_IX(LayerCount).KASI = 0 Then
                        SDfg(1) = 1
                    End If
                    Exit For
                End If
            Next LayerCount
        End If

        If DD_Data_MODULE.WW1(0).L(0) = 1 And DD_Data_MODULE.WW1(0).L(2) > 0 And BoadFileModule.ST_TABL(Layer).DC(2) > 9 Then
            For LayerCount = 1 To 255
                If BoadFileModule.TF_IX(LayerCount).L_ZOK = &H2S Then
                    If BoadFileModule.TF_IX(LayerCount).KASI = 0 Then
                        SDfg(2) = 1
                    End If
                    Exit For
                End If
            Next LayerCount
        End If

        If DD_Data_MODULE.WW1(0).L(1) = s_ck And DD_Data_MODULE.WW1(0).L(BoadFileModule.PL_TBL(0).PNo) > 0 And BoadFileModule.ST_TABL(Layer).DC(3) > 9 Then
            For LayerCount = 1 To 255
                If BoadFileModule.TF_IX(LayerCount).L_ZOK = &HCS Then
                    If BoadFileModule.TF_IX(LayerCount).KASI = 0 Then
                        SDfg(3) = 1
                    End If
                    Exit For
                End If
            Next LayerCount
        End If

        For LayerCount = 1 To FileLyoutModule.Pcnv(0).PNo
            ' Each Pcnv entry of type 31 to 140 on a non-KASI line, with its point inside the
            ' range, maps its point value 1, 2 or 3 to slot 5, 6 or 4. That slot is flagged when
            ' it holds a DC.
            If FileLyoutModule.Pcnv(LayerCount).L_ZOK > 30 And FileLyoutModule.Pcnv(LayerCount).L_ZOK < 141 Then
                If BoadFileModule.TF_IX(FileLyoutModule.Pcnv(LayerCount).LNO).KASI = 0 Then
                    If DD_Data_MODULE.WW1(0).L(0) <= FileLyoutModule.Pcnv(LayerCount).PNo And DD_Data_MODULE.WW1(0).L(1) >= FileLyoutModule.Pcnv(LayerCount).PNo Then
                        w2 = 0
                        If DD_Data_MODULE.WW1(0).L(FileLyoutModule.Pcnv(LayerCount).PNo + 1) = 1 Then
                            w2 = 5
                        ElseIf DD_Data_MODULE.WW1(0).L(FileLyoutModule.Pcnv(LayerCount).PNo + 1) = 2 Then
                            w2 = 6
                        ElseIf DD_Data_MODULE.WW1(0).L(FileLyoutModule.Pcnv(LayerCount).PNo + 1) = 3 Then
                            w2 = 4
                        End If
                        If w2 > 0 Then
                            If BoadFileModule.ST_TABL(Layer).DC(w2) > 9 And Not SDfg(w2) > 0 Then
                                SDfg(w2) = 1
                            End If
                        End If
                        ' Once slots 4, 5 and 6 are all flagged, further entries cannot add
                        ' anything.
                        If SDfg(4) > 0 And SDfg(5) > 0 And SDfg(6) > 0 Then
                            '優先順位が無い場合
                            Exit For
                        End If
                    End If
                End If
            End If
        Next LayerCount
        ' Slot 7 is flagged when it holds a DC and the range spans more than one point.
        If BoadFileModule.ST_TABL(Layer).DC(7) > 9 And DD_Data_MODULE.WW1(0).L(1) > DD_Data_MODULE.WW1(0).L(0) Then SDfg(7) = 1
        LayerCount = 0
        For i = 0 To 7
            If SDfg(i) > 0 Then LayerCount = LayerCount + 1
        Next
        ' A single flag decides at once; for example, only SDfg(3) set returns 3.
        If LayerCount = 1 Then
            For i = 0 To 7
                If SDfg(i) > 0 Then
                    GetLandLayer2 = i
                    Exit Function
                End If
            Next
        End If
        'DCの位置と軸の位置を調査
        '面積の小さい方から順に選択
        If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).KASI = 0 Then
            '線
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK = &H4S And SDfg(0) > 0 Then
                GetLandLayer2 = 0
                Exit Function
            End If
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK = &HES And SDfg(1) > 0 Then
                GetLandLayer2 = 1
                Exit Function
            End If
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK = &H2S And SDfg(2) > 0 Then
                GetLandLayer2 = 2
                Exit Function
            End If
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK = &HCS And SDfg(3) > 0 Then
                GetLandLayer2 = 3
                Exit Function
            End If
            ' Types 31 to 60 (&H1E < t < &H3D) prefer slot 4, and types 61 to 120 prefer slot 5,
            ' then slot 6.
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK > &H1ES And BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK < &H3DS And SDfg(4) > 0 Then
                GetLandLayer2 = 4
                Exit Function
            End If
            If BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK > &H3CS And BoadFileModule.TF_IX(FileLyoutModule.ACT_SOU_NO).L_ZOK < &H79S Then
                If SDfg(5) > 0 Then
                    GetLandLayer2 = 5
                    Exit Function
                ElseIf SDfg(6) > 0 Then
                    ' Side 6 is returned when side 5 is not marked but side 6 is.
                    GetLandLayer2 = 6
                    Exit Function
                End If
            End If
        End If
        ' Falls back to the lowest flagged slot. When nothing is flagged the result stays 0 from
        ' its initial value.
        For i = 0 To 7
            If SDfg(i) > 0 Then
                GetLandLayer2 = i
                Exit For
            End If
        Next
    End Function

End Module
