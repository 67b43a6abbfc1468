' Builds and prints the mark layer of a board and of the child files it places. Board_MarkDraw
' resets the print-side layer table AS_TF_IX and a fresh AS_TF_DT buffer. It then places each mark
' through MarkPut or MarkCompSet, drawing from the BoadFileModule tables, and ends with one
' CppDispTfdata call on the printer's device context. MarkDraw runs it once for the active board
' at zero offset. It then walks section 274 of that board, makes each referenced child file
' active, runs Board_MarkDraw again with the child's offset and angle, and switches back. State
' passes only through shared module fields: the BoadFileModule tables, the WW1 and WW scratch
' records, FR_TO and the HPGL pen arrays.
Imports System
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Microsoft.VisualBasic

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kind 8 places marks from sections 272, 273 and part instances in sections 270/271, filtered
    ''' by FR_TO and the ST_TABL lookup; any other Kind marks typ 2 records of layers whose
    ''' attribute is listed in WS_ZOK. OFX, OFY and OFA are the offset and angle handed to
    ''' TransformData for every placed record, so a child board is drawn where its parent places it.
    ''' </summary>
    Private Sub Board_MarkDraw(ByVal Kind As Short, ByVal Flg As Short, ByVal MBai As Single, ByVal OFX As Double, ByVal OFY As Double, ByVal OFA As Double)

        Dim MK_Z As Integer
        Dim SOFT As Short
        Dim RW As Integer
        Dim RW1 As Integer
        Dim RW2 As Integer
        Dim BRK_F As Integer
        Dim IIDcomment As Short                         'ADD FOR VER421 2010/08/05 コメントコマンド追加

        ' SOFT ends as the first layer number chosen below, or stays 0 if none qualifies, and is
        ' passed to MarkCompSet.
        SOFT = 0
        ' Every one of the 255 layer rows is reset here on each call, so settings from an earlier
        ' board never carry over.
        For RW = 1 To 255
            AS_TF_IX(RW).flg = 0
            AS_TF_IX(RW).KASI = 1
            ' Without HPGL output, colours come from the board or are zeroed; with HPGL they come
            ' from the pen table.
            If Not chkHPGL.Checked Then     'ADD FOR VER400A 2011/08/24
                If Flg = 0 Then
                    ' With the first list entry selected, the board's own colours are kept, and
                    ' SOFT becomes the first layer with no fill colour. For example, if layers 1
                    ' to 4 have a fill colour and layer 5 has none, SOFT is 5.
                    If Me.box(0).SelectedIndex = 0 Then
                        AS_TF_IX(RW).F_COL = BoadFileModule.TF_IX(RW).F_COL     'ADD FOR VER400A 2011/09/08
                        AS_TF_IX(RW).L_COL = BoadFileModule.TF_IX(RW).L_COL     'ADD FOR VER400A 2011/09/08
                        If AS_TF_IX(RW).F_COL = 0 Then                          'ADD FOR VER400A 2011/09/08
                            If SOFT = 0 Then
                                SOFT = RW
                            End If
                        End If
                    Else
                        ' Other selections zero both colours, so every layer qualifies and SOFT
                        ' becomes 1 on the first pass.
                        AS_TF_IX(RW).F_COL = 0
                        AS_TF_IX(RW).L_COL = 0
                        If SOFT = 0 Then
                            SOFT = RW
                        End If
                    End If
                Else
                    ' For Flg other than 0, only layer 1 is made visible (KASI 0) and colourless;
                    ' all other layers stay hidden.
                    If RW = 1 Then
                        AS_TF_IX(RW).KASI = 0
                        SOFT = 1
                        AS_TF_IX(RW).F_COL = 0
                        AS_TF_IX(RW).L_COL = 0
                    Else
                        AS_TF_IX(RW).KASI = 1
                    End If
                End If
            Else                'ADD FOR VER400A 2011/08/24
                If Flg = 0 Then '変換
                    ' RW1 advances only on a match, so pens are copied from the leading PenLayer
                    ' entries equal to RW, stopping once RW1 reaches pen(0).
                    RW1 = 1
                    For RW2 = 1 To 260
                        If PenLayer(RW1) = RW Then
                            HPGL_Pen(RW2) = pen(RW1)
                            If pen(0) = RW1 Then    'ADD FOR VER400A 2011/11/14
                                Exit For
                            End If
                            RW1 = RW1 + 1
                        End If
                    Next
                    ' Both line and fill colour take the same pen, indexed by the layer number.
                    AS_TF_IX(RW).L_COL = HPGL_Pen(RW)
                    AS_TF_IX(RW).F_COL = HPGL_Pen(RW)
                Else
                    ' For Flg other than 0, every layer shares the single pen held in slot 260.
                    AS_TF_IX(RW).L_COL = HPGL_Pen(260)
                    AS_TF_IX(RW).F_COL = HPGL_Pen(260)
                End If
                AS_TF_IX(1).KASI = 0
                SOFT = 1 'ADD FOR VER400A 2011/08/24

            End If              'ADD FOR VER400A 2011/08/24
        Next
        If chkHPGL.Checked Then SOFT = 1 'ADD FOR VER400A 2011/08/24
        ' Row 0 of AS_TF_IX holds the overall data range 1 to 10000, matching the buffer size set
        ' below.
        AS_TF_IX(0).SP = 1
        AS_TF_IX(0).EP = 10000

        ' Rows 270 to 274 are the special sections; only 270 is enabled here, with an empty range
        ' starting at 0.
        AS_TF_IX(270).flg = 1
        AS_TF_IX(271).flg = 0
        AS_TF_IX(272).flg = 0
        AS_TF_IX(273).flg = 0
        AS_TF_IX(270).SP = 0
        AS_TF_IX(270).EP = 1
        AS_TF_IX(270).CNT = 0
        AS_TF_IX(272).KASI = 1
        AS_TF_IX(274).flg = 0
        ' A new AS_TF_DT of 10001 entries with a zero count is allocated on each call, so marks
        ' from a previous board are dropped.
        AS_TD_MAX = 10000
        ReDim AS_TF_DT(AS_TD_MAX)
        AS_TD_CNT = 0

        If Kind = 8 Then
            Dim ZZ As Double
            If Flg = 0 Then
                ' Working copies of the hole-part index and data are loaded into S_BF_IX and
                ' S_BTF_DT; only these copies are scaled below, and they are what CppDispTfdata
                ' later draws as parts.
                DataSet.ActiveBoardFile.Bfix.LoadWork(Hole_Parts_NM, BoadFileModule.S_BF_IX)
                DataSet.ActiveBoardFile.Bfdt.LoadWork(Hole_Parts_NM, BoadFileModule.S_BTF_DT)

                ' ZZ is the scale factor taken from the text box and applied to every size value
                ' of the '@' parts.
                ZZ = Val(Me.ZH(2).Text)
                ' S_BF_IX(0).SP(0) holds one past the last part number, so parts 1 to SP(0)-1 are
                ' visited.
                For RW = 1 To CInt(BoadFileModule.S_BF_IX(0).SP(0) - 1)
                    ' Only parts whose name starts with '@' are scaled; all others keep their
                    ' loaded sizes.
                    If Chr(BoadFileModule.S_BF_IX(RW).B_NM0) = "@" Then    'ADD FOR VER400A 2011/08/11 $を除外BTF_IX⇒S_BF_IX
                        ' Each part has two record ranges, SP/EP index 0 and 1, and both are
                        ' scaled.
                        For RW1 = 0 To 1
                            RW2 = CInt(BoadFileModule.S_BF_IX(RW).SP(RW1))
                            Do While RW2 < BoadFileModule.S_BF_IX(RW).EP(RW1)
                                BoadFileModule.BTFDT = BoadFileModule.S_BTF_DT(RW2)
                                ' Records whose flg is not 1 are passed over unchanged. IID 9 is a
                                ' jump: R(0) holds the next record number, and Continue Do skips
                                ' the increment so that record is read next.
                                If BoadFileModule.BTFDT.flg = 1 Then
                                    If BoadFileModule.BTFDT.IID = 9 Then
                                        RW2 = CInt(BoadFileModule.BTFDT.R(0))
                                        Continue Do
                                    Else
                                        ' The layer of each scaled record is made visible in the
                                        ' print table, so layers hidden above are shown where a
                                        ' part uses them.
                                        AS_TF_IX(BoadFileModule.BTFDT.L).KASI = 0
                                        ' Typ 1, 5 and 9 scale R(0) to R(3) directly. Typ 2 and 6
                                        ' scale R(0), R(1) and three packed values reached through
                                        ' WW1(0). Typ 3, 4 and 10 scale R(0) to R(2).
                                        Select Case CInt(BoadFileModule.BTFDT.typ)
                                            Case 1, 5, 9
                                                BoadFileModule.BTFDT.R(0) = BoadFileModule.BTFDT.R(0) * ZZ
                                                BoadFileModule.BTFDT.R(1) = BoadFileModule.BTFDT.R(1) * ZZ
                                                BoadFileModule.BTFDT.R(2) = BoadFileModule.BTFDT.R(2) * ZZ
                                                BoadFileModule.BTFDT.R(3) = BoadFileModule.BTFDT.R(3) * ZZ
                                                ' GETFIELD_TFDT unpacks the record into WW1(0), and
                                                ' PUTFIELD_TFDT writes it back, so the R values
                                                ' scaled above are already in the record when it is
                                                ' unpacked.
                                                GETFIELD_TFDT(BoadFileModule.BTFDT, WW1(0))   'ADD FOR VER400A 2011/08/03 BOARD CHK CIRCLE TYPE = 1
                                                If WW1(0).L(1) = 1 Then                       'ADD FOR VER400A 2011/08/03 BOARD CHK CIRCLE TYPE = 1
                                                    BoadFileModule.BTFDT.R(6) = BoadFileModule.BTFDT.R(6) * ZZ 'ADD FOR VER400A 2011/08/03
                                                End If                                        'ADD FOR VER400A 2011/08/03
                                                PUTFIELD_TFDT(BoadFileModule.BTFDT, WW1(0))   'ADD FOR VER400A 2011/08/03
                                                'ADD FOR VER400A 2011/08/03 SORC 71-7_S.CAD SAKUZU R(6)=-90.^00D
                                            Case 2, 3, 4, 6, 10
                                                BoadFileModule.BTFDT.R(0) = BoadFileModule.BTFDT.R(0) * ZZ
                                                BoadFileModule.BTFDT.R(1) = BoadFileModule.BTFDT.R(1) * ZZ
                                                If BoadFileModule.BTFDT.typ = 3 Or BoadFileModule.BTFDT.typ = 4 Or BoadFileModule.BTFDT.typ = 10 Then
                                                    'ADD FOR VER400A 2011/08/08 TEMPLATE 100-1_S.CAD
                                                    BoadFileModule.BTFDT.R(2) = BoadFileModule.BTFDT.R(2) * ZZ
                                                Else
                                                    GETFIELD_TFDT(BoadFileModule.BTFDT, WW1(0))   'ADD FOR VER400A 2011/08/03
                                                    WW1(0).R(3) = WW1(0).R(3) * ZZ                'ADD FOR VER400A 2011/08/03
                                                    WW1(0).R(4) = WW1(0).R(4) * ZZ                'ADD FOR VER400A 2011/08/03
                                                    WW1(0).R(5) = WW1(0).R(5) * ZZ                'ADD FOR VER400A 2011/08/03
                                                    PUTFIELD_TFDT(BoadFileModule.BTFDT, WW1(0))   'ADD FOR VER400A 2011/08/03
                                                End If
                                        End Select      'ADD FOR VER400A 2011/08/03
                                        ' BTFDT is a working copy, so the scaled record must be
                                        ' stored back into S_BTF_DT or the scaling is lost.
                                        BoadFileModule.S_BTF_DT(RW2) = BoadFileModule.BTFDT
                                    End If
                                End If
                                RW2 = RW2 + 1
                            Loop
                        Next RW1
                    End If
                Next
            Else
                ' For Flg other than 0, the hole parts are not scaled; MarkCompSet is given the
                ' chosen layer and the mark scale instead.
                MarkCompSet(SOFT, MBai)
            End If
            ' Section 272 is walked the same way: flg 1 with IID 9 jumps to R(0), other flg 1
            ' records are examined.
            RW = CInt(BoadFileModule.TF_IX(272).SP)
            Do While RW < BoadFileModule.TF_IX(272).EP
                BoadFileModule.TFDT = BoadFileModule.TF_DT(RW)
                If BoadFileModule.TFDT.flg = 1 Then
                    If BoadFileModule.TFDT.IID = 9 Then
                        RW = CInt(BoadFileModule.TFDT.R(0))
                        Continue Do
                    Else
                        If BoadFileModule.TFDT.typ = 13 Then
                            GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))   'ADD FOR VER400A 2011/08/11
                            ' A typ 13 record is marked only when both of its unpacked L values
                            ' equal FR_TO; otherwise the label skips to the next record.
                            If WW1(0).L(0) <> FR_TO(0) Or WW1(0).L(1) <> FR_TO(1) Then  'ADD FOR VER400A 2011/09/09
                                GoTo NEXT_L0  'ADD FOR VER400A 2011/09/09
                            End If                                                      'ADD FOR VER400A 2011/09/09

                            ' DCD is replaced by the ST_TABL row whose SCD equals it. If no row
                            ' matches, MK_Z keeps the raw DCD and is used as the row index.
                            MK_Z = BoadFileModule.TFDT.DCD
                            For RW1 = 1 To BoadFileModule.ST_TABL(0).SCD
                                If MK_Z = BoadFileModule.ST_TABL(RW1).SCD Then
                                    MK_Z = RW1
                                    Exit For
                                End If
                            Next
                            ' Only rows whose DC(7) is above 9 produce a mark, and DC(7) is the
                            ' value handed to MarkPut.
                            If BoadFileModule.ST_TABL(MK_Z).DC(7) > 9 Then      'ADD FOR VER400A 2011/12/19 デカール番号

                                ' A nonzero NTH in the row makes MarkPut receive 1 for its comment
                                ' argument, else 0.
                                If BoadFileModule.ST_TABL(MK_Z).NTH <> 0 Then
                                    IIDcomment = 1
                                Else
                                    IIDcomment = 0
                                End If
                                ' The record is moved by this call's offset and angle before its
                                ' R(0), R(1) are used as the mark position, with mark angle 0.
                                TransformData(BoadFileModule.TFDT, OFX, OFY, CSng(OFA), Math.Cos(OFA), Math.Sin(OFA), 1)
                                MarkPut(BoadFileModule.TFDT.R(0), BoadFileModule.TFDT.R(1), BoadFileModule.ST_TABL(MK_Z).DC(7), Flg, IIDcomment, 0)
                            End If                                              'ADD FOR VER400A 2011/12/19
NEXT_L0:
                        End If
                    End If
                End If
                RW = RW + 1
            Loop
            ' Section 273 repeats the walk for section 272 but accepts typ 2 records as well as
            ' typ 13.
            RW = CInt(BoadFileModule.TF_IX(273).SP)
            Do While RW < BoadFileModule.TF_IX(273).EP
                BoadFileModule.TFDT = BoadFileModule.TF_DT(RW)
                If BoadFileModule.TFDT.flg = 1 Then
                    If BoadFileModule.TFDT.IID = 9 Then
                        RW = CInt(BoadFileModule.TFDT.R(0))
                        Continue Do
                    Else
                        If BoadFileModule.TFDT.typ = 2 Or BoadFileModule.TFDT.typ = 13 Then
                            GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))   'ADD FOR VER400A 2011/08/11
                            If WW1(0).L(0) <> FR_TO(0) Or WW1(0).L(1) <> FR_TO(1) Then  'ADD FOR VER400A 2011/09/09
                                GoTo NEXT_L1  'ADD FOR VER400A 2011/09/09
                            End If                                                      'ADD FOR VER400A 2011/09/09

                            MK_Z = BoadFileModule.TFDT.DCD
                            ' This search starts at row 1, as the other walks do.
                            For RW1 = 1 To CInt(BoadFileModule.ST_TABL(0).SCD)
                                If MK_Z = BoadFileModule.ST_TABL(RW1).SCD Then
                                    MK_Z = RW1
                                    Exit For
                                End If
                            Next
                            If BoadFileModule.ST_TABL(MK_Z).DC(7) > 9 Then      'ADD FOR VER400A 2011/12/19 デカール番号

                                If BoadFileModule.ST_TABL(MK_Z).NTH <> 0 Then
                                    IIDcomment = 1
                                Else
                                    IIDcomment = 0
                                End If
                                TransformData(BoadFileModule.TFDT, OFX, OFY, CSng(OFA), Math.Cos(OFA), Math.Sin(OFA), 1)
                                MarkPut(BoadFileModule.TFDT.R(0), BoadFileModule.TFDT.R(1), BoadFileModule.ST_TABL(MK_Z).DC(7), Flg, IIDcomment, 0)
                            End If                                              'ADD FOR VER400A 2011/12/19
NEXT_L1:
                        End If
                    End If
                End If
                RW = RW + 1
            Loop
            Dim X1 As Double
            Dim Y1 As Double
            Dim X2 As Double
            Dim Y2 As Double
            Dim AA As Double
            Dim SINA As Double
            Dim COSA As Double
            Dim RW3 As Integer
            Dim RW4 As Integer
            ' RW1 0 and 1 select sections 270 and 271, and the same index picks the matching range
            ' of each placed part below.
            For RW1 = 0 To 1
                RW = CInt(BoadFileModule.TF_IX(270 + RW1).SP)
                Do While RW < BoadFileModule.TF_IX(270 + RW1).EP
                    BoadFileModule.TFDT = BoadFileModule.TF_DT(RW)
                    ' This jump needs no Continue Do because RW is only advanced in the Else
                    ' branch.
                    If BoadFileModule.TFDT.flg = 1 AndAlso BoadFileModule.TFDT.IID = 9 Then
                        RW = CInt(BoadFileModule.TFDT.R(0))
                    Else
                        If BoadFileModule.TFDT.typ = 17 And BoadFileModule.TFDT.flg = 1 Then
                            ' The instance position, angle and part number are saved first,
                            ' because the inner walk reuses BoadFileModule.TFDT for part records.
                            X1 = BoadFileModule.TFDT.R(0)
                            Y1 = BoadFileModule.TFDT.R(1)
                            COSA = Math.Cos(BoadFileModule.TFDT.R(2))
                            SINA = Math.Sin(BoadFileModule.TFDT.R(2))
                            ' R(7) of a typ 17 record is the part number into BF_IX, whose records
                            ' live in BTF_DT.
                            RW2 = CInt(BoadFileModule.TFDT.R(7))
                            AA = BoadFileModule.TFDT.R(2)
                            RW3 = CInt(BoadFileModule.BF_IX(RW2).SP(RW1))
                            Do While RW3 < BoadFileModule.BF_IX(RW2).EP(RW1)
                                BoadFileModule.TFDT = BoadFileModule.BTF_DT(RW3)
                                If BoadFileModule.TFDT.flg = 1 Then
                                    If BoadFileModule.TFDT.IID = 9 Then
                                        RW3 = CInt(BoadFileModule.TFDT.R(0))
                                        Continue Do
                                    Else
                                        If BoadFileModule.TFDT.typ = 13 Then
                                            GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))   'ADD FOR VER400A 2011/08/11
                                            If WW1(0).L(0) <> FR_TO(0) Or WW1(0).L(1) <> FR_TO(1) Then  'ADD FOR VER400A 2011/09/09
                                                GoTo NEXT_L2  'ADD FOR VER400A 2011/09/09
                                            End If                                                      'ADD FOR VER400A 2011/09/09
                                            ' The ST_TABL lookup, the DC(7) above 9 filter and the
                                            ' comment flag work as in sections 272 and 273.
                                            MK_Z = BoadFileModule.TFDT.DCD
                                            For RW4 = 1 To BoadFileModule.ST_TABL(0).SCD
                                                If MK_Z = BoadFileModule.ST_TABL(RW4).SCD Then
                                                    MK_Z = RW4
                                                    Exit For
                                                End If
                                            Next
                                            If BoadFileModule.ST_TABL(MK_Z).DC(7) > 9 Then      'ADD FOR VER400A 2011/12/19 デカール番号
                                                If BoadFileModule.ST_TABL(MK_Z).NTH <> 0 Then
                                                    IIDcomment = 1
                                                Else
                                                    IIDcomment = 0
                                                End If
                                                ' The record is copied again into BTFDT because TFDT
                                                ' was unpacked above; TransformData is applied to
                                                ' this fresh copy.
                                                BoadFileModule.BTFDT = BoadFileModule.BTF_DT(RW3)
                                                TransformData(BoadFileModule.BTFDT, OFX, OFY, CSng(OFA), Math.Cos(OFA), Math.Sin(OFA), 1)
                                                ' The part-local point is rotated by the instance
                                                ' angle and added to the instance position. For
                                                ' example, with the instance at (100, 50), angle π/2
                                                ' and R(0)=10, R(1)=0, X2 is 100+10·0−0·1=100 and Y2
                                                ' is 50+10·1+0·0=60.
                                                X2 = X1 + BoadFileModule.BTFDT.R(0) * COSA - BoadFileModule.BTFDT.R(1) * SINA
                                                Y2 = Y1 + BoadFileModule.BTFDT.R(0) * SINA + BoadFileModule.BTFDT.R(1) * COSA
                                                ' Unlike the top-level sections, part marks pass the
                                                ' instance angle to MarkPut.
                                                MarkPut(X2, Y2, BoadFileModule.ST_TABL(MK_Z).DC(7), Flg, IIDcomment, CSng(AA))
                                            End If                                              'ADD FOR VER400A 2011/12/19
NEXT_L2:
                                        End If
                                    End If
                                End If
                                RW3 = RW3 + 1
                            Loop
                        End If
                        RW = RW + 1
                    End If
                Loop
            Next
        Else
            ' For any Kind other than 8, MarkCompSet runs first, and section 270 is enabled and
            ' made visible.
            MarkCompSet(SOFT, MBai)                                         'ADD FOR VER400A 2011/09/08
            AS_TF_IX(270).flg = 1                                           'ADD FOR VER400A 2011/09/08
            AS_TF_IX(270).KASI = 0                                          'ADD FOR VER400A 2011/09/08
            RW2 = 0                                                         'ADD FOR VER400A 2011/09/08
            For RW = 1 To 255                                               'ADD FOR VER400A 2011/09/08
                If BoadFileModule.TF_IX(RW).flg = 1 Then                    'ADD FOR VER400A 2011/09/08
                    BRK_F = 0                                               'ADD FOR VER400A 2011/09/08
                    ' A layer is used only if its L_ZOK equals one of the 20 entries in column 1
                    ' of WS_ZOK.
                    For RW1 = 1 To 20                                       'ADD FOR VER400A 2011/09/08
                        If WS_ZOK(RW1, 1) = BoadFileModule.TF_IX(RW).L_ZOK Then 'ADD FOR VER400A 2011/09/08
                            BRK_F = 1                                       'ADD FOR VER400A 2011/09/08
                            Exit For                                        'ADD FOR VER400A 2011/09/08
                        End If                                              'ADD FOR VER400A 2011/09/08
                    Next                                                    'ADD FOR VER400A 2011/09/08
                    If BRK_F = 1 Then                                       'ADD FOR VER400A 2011/09/08
                        RW2 = RW2 + 1                                       'ADD FOR VER400A 2011/09/08
                        RW1 = CInt(BoadFileModule.TF_IX(RW).SP)
                        Do While RW1 < BoadFileModule.TF_IX(RW).EP
                            BoadFileModule.TFDT = BoadFileModule.TF_DT(RW1) 'ADD FOR VER400A 2011/09/08
                            If BoadFileModule.TFDT.flg = 1 Then             'ADD FOR VER400A 2011/09/08
                                If BoadFileModule.TFDT.IID = 9 Then         'ADD FOR VER400A 2011/09/08
                                    RW1 = CInt(BoadFileModule.TFDT.R(0))    'ADD FOR VER400A 2011/09/08
                                    Continue Do
                                Else                                        'ADD FOR VER400A 2011/09/08
                                    ' Only typ 2 records are marked, and DCD goes to MarkPut
                                    ' directly as the mark code, with no ST_TABL lookup or DC(7)
                                    ' filter.
                                    If BoadFileModule.TFDT.typ = 2 Then     'ADD FOR VER400A 2011/09/08
                                        TransformData(BoadFileModule.TFDT, OFX, OFY, CSng(OFA), Math.Cos(OFA), Math.Sin(OFA), 1) 'ADD FOR VER400A 2011/09/08
                                        MarkPut(BoadFileModule.TFDT.R(0), BoadFileModule.TFDT.R(1), BoadFileModule.TFDT.DCD, Flg, 0, 0) 'ADD FOR VER400A 2011/09/08
                                    End If                                  'ADD FOR VER400A 2011/09/08
                                End If                                      'ADD FOR VER400A 2011/09/08
                            End If                                          'ADD FOR VER400A 2011/09/08
                            RW1 = RW1 + 1
                        Loop
                    End If
                End If
            Next
        End If
        ' WW(0).R(5) is cleared before WW is passed to the draw call.
        WW(0).R(5) = 0
        ' One call draws the whole print table, the collected marks and the S_BF_IX/S_BTF_DT parts
        ' onto the printer's device context.
        DataSet.Instance.CppFacade.CppDispTfdata(Printer.Hdc, IntPtr.Zero, AS_TF_IX, AS_TF_DT, BoadFileModule.S_BF_IX, BoadFileModule.S_BTF_DT, WW)
        ' The device context obtained through Printer.Hdc is released right after the single draw
        ' call.
        Printer.ReleaseHdc()                                                'ADD FOR VER430A 2012/10/07

    End Sub
    ''' <summary>
    ''' Kind, Flg and MBai are passed unchanged to every Board_MarkDraw call, so the top board and
    ''' all child files share the same mode and mark scale.
    ''' </summary>
    Private Sub MarkDraw(ByVal Kind As Short, ByVal Flg As Short, ByVal MBai As Single)
        Dim BoardPath As String
        Dim CldPath As String
        Dim RW As Integer


        ' The active board is drawn first with no offset or rotation.
        Board_MarkDraw(Kind, Flg, MBai, 0, 0, 0)
        BoardPath = DataSet.ActiveBoardFile.Name
        ' Section 274 holds the child references; it is walked only when its flg is set.
        If BoadFileModule.TF_IX(274).flg <> 0 Then
            For RW = CInt(BoadFileModule.TF_IX(274).SP) To CInt(BoadFileModule.TF_IX(274).EP) - 1
                BoadFileModule.TFDT = BoadFileModule.TF_DT(RW)
                If BoadFileModule.TFDT.flg <> 0 Then
                    If BoadFileModule.TFDT.IID = 9 Then
                        ' R(0) minus one, because Next adds one before the jump target is read.
                        ' Like the other walks, this range stops before EP.
                        RW = CInt(BoadFileModule.TFDT.R(0) - 1)
                    Else
                        ' IID 13 records name a child: R7 indexes the board's CLD list, and R0,
                        ' R1, R2 give its offset and angle.
                        If BoadFileModule.TFDT.IID = 13 Then
                            Dim cl As Common.CLD_MODULE.CLD
                            cl = DataSet.ActiveBoardFile.CLD.GetAt(CInt(BoadFileModule.TFDT.R7))

                            CldPath = cl.Source
                            ' The child's source path is resolved against the board's own name, so
                            ' relative child paths work.
                            CldPath = FileUtility.GetAbsoluteUri(BoardPath, CldPath)
                            ' The child file becomes the active file before Board_MarkDraw reads
                            ' BoadFileModule, so the child's tables are the ones drawn.
                            DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(CldPath)

                            Board_MarkDraw(Kind, Flg, MBai, BoadFileModule.TFDT.R0, BoadFileModule.TFDT.R1, BoadFileModule.TFDT.R2)
                            ' After each child is drawn, CppPutAllCommand is called before the
                            ' active file is switched back.
                            DataSet.Instance.CppFacade.CppPutAllCommand()

                            ' The parent is found again through ActiveBoardFile.ParentName rather
                            ' than the saved BoardPath.
                            DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(DataSet.ActiveBoardFile.ParentName)
                        End If
                    End If
                End If
            Next
        End If
        ' MarkList runs once, after the board and all its children have been drawn.
        MarkList(Flg, MBai)

    End Sub
End Class
