' Prints a range of inspection sheets, one per index from sid to eid, mirroring the layout data
' first for sheets that ask for it. KenzuPaper builds a print-only layer table AS_TF_IX with print
' colours and per-sheet visibility, optionally calls MirrorX to flip the working copies S_TF_DT
' and S_BTF_DT and the nets, then fills a DspAll record and passes drawing to the C++ facade
' through the printer HDC. MirrorX writes into shared module arrays that KenzuPaper then hands to
' CppDispTfdata, Print_Parts_MK and CppDrcMapAll, so it has to run before those calls for the same
' sheet. Each sheet is driven by the characters of its WFLAG string: the first picks width and
' colour set, the second the reference switch, the third net display, the fourth a value passed to
' part and net drawing, and the last whether mirroring applies.
Imports System.Drawing.Printing
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports Common.UpgradeUtility
Imports Common.Declare_Nclstd

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Sheets whose WOS entry is 0 are skipped. FLG stays set across sheets, so the type-15 D-code
    ''' warning is shown once at the end, after all sheets have printed.
    ''' </summary>
    Public Sub KenzuPaper(ByVal sid As Integer, ByVal eid As Integer)

        Dim XK, YK As Single
        Dim LNo1 As Short
        Dim Ltu As Single
        Dim Ltt As String
        Dim A1 As Single
        Dim i, j As Integer
        Dim mti As Short
        Dim ya As Single

        Dim DPP As Common.DspAll

        Dim xc, yc As Single
        Dim LNo As Integer
        Dim FLG As Boolean

        ' Later steps change colours and KASI only in AS_TF_IX, so the print uses this table and
        ' not TF_IX.
        For i = 0 To 299
            AS_TF_IX(i) = BoadFileModule.TF_IX(i)
        Next

        ' In colour mode (selection 0), each layer takes the colour of the first PrtColLayer entry
        ' that matches its L_ZOK. PrtCol(0) holds the entry count. Layers with no match keep the
        ' colour from TF_IX.
        For i = 1 To 255
            If box(0).SelectedIndex = 0 Then
                For j = 1 To PrtCol(0)

                    If AS_TF_IX(i).L_ZOK = PrtColLayer(j) Then
                        AS_TF_IX(i).L_COL = PrtCol(j)
                        AS_TF_IX(i).F_COL = PrtCol(j)
                        ' Both white values become 0 so the layer still shows on white paper.
                        If AS_TF_IX(i).L_COL = &HFFFFFF Or AS_TF_IX(i).L_COL = &H2FFFFFF Then
                            AS_TF_IX(i).L_COL = 0
                        End If
                        If AS_TF_IX(i).F_COL = &HFFFFFF Or AS_TF_IX(i).F_COL = &H2FFFFFF Then AS_TF_IX(i).F_COL = 0
                        Exit For
                    End If
                Next
            Else
                ' In any other mode, every layer prints in colour 0.
                AS_TF_IX(i).L_COL = 0
                AS_TF_IX(i).F_COL = 0
            End If
        Next

        '2015/03/09 
        If chkSuppress.CheckState = CheckState.Checked Then
            ' SuppressLand(1) here and SuppressLand(2) after the loop come as a pair around the
            ' whole print run.
            LandSuppress = True
        Else
            LandSuppress = False
        End If
        If LandSuppress = True Then
            SuppressLand(1)

        End If

        FLG = False
        If CheckPart_LND.Checked = True Then        '2013/04/12

            ' When the checkbox is ticked, entries 272 and 273 get flg 0, so MirrorX, which
            ' handles entries up to 273, leaves them alone.
            AS_TF_IX(272).flg = 0
            AS_TF_IX(273).flg = 0

        End If

        ' When bit &H40 is set, entries 270 and 271 take their visibility from the layers named in
        ' Play(0) and Play(1). Any nonzero KASI becomes 1.
        If (PayViewer And &H40) <> 0 Then

            If AS_TF_IX(Play(0)).KASI = 0 Then
                AS_TF_IX(270).KASI = 0
            Else
                AS_TF_IX(270).KASI = 1
            End If

            If AS_TF_IX(Play(1)).KASI = 0 Then
                AS_TF_IX(271).KASI = 0
            Else
                AS_TF_IX(271).KASI = 1
            End If
        End If

        For LNo = sid To eid
            If WOS(LNo) = 0 Then
                Continue For  '2015/03/10
            End If
            '----< / 11050 Add >---- 
            For j = 1 To 255
                ' KASI 0 means the layer is drawn on this sheet. It applies only if the layer is
                ' in use (flg 1) and its L_ZOK appears among the WSCnt(LNo) attributes listed for
                ' the sheet. Every other layer is hidden.
                AS_TF_IX(j).KASI = 1
                For i = 1 To WSCnt(LNo)
                    If (AS_TF_IX(j).flg = 1 And WS_ZOK(i, LNo) = AS_TF_IX(j).L_ZOK) Then
                        AS_TF_IX(j).KASI = 0
                        Exit For
                    End If
                Next

            Next
            ' A last WFLAG character of 1 mirrors the sheet about the vertical centre line of
            ' Sel_XY, which is x1 + Width/2.
            If Val(Microsoft.VisualBasic.Right(WFLAG(LNo), 1)) = 1 Then '2006/05/04
                MirrorX((Sel_XY.Width / 2) + Sel_XY.x1)
                If (Val(Mid(WFLAG(LNo), 3, 1)) <> 0) Then
                    For j = 1 To 255
                        ' Finds the first layer with flg 1. Its extents become the rectangle for
                        ' the DRC map.
                        Dim w_f As Common.TFIndex = BoadFileModule.TF_IX(j)
                        If w_f.flg = 1 Then Exit For
                    Next
                    DRCM.R(0) = BoadFileModule.TF_IX(j).x1 : DRCM.R(1) = BoadFileModule.TF_IX(j).y1
                    DRCM.R(2) = BoadFileModule.TF_IX(j).x2 : DRCM.R(3) = BoadFileModule.TF_IX(j).y2
                    ' Mode 5 with all five coefficients at zero, then the map is built from the
                    ' mirrored arrays.
                    DRCM.m = 5 : DRCM.c(0) = 0.0 : DRCM.c(1) = 0.0 : DRCM.c(2) = 0.0 : DRCM.c(3) = 0.0 : DRCM.c(4) = 0.0
                    Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapAll(S_TF_DT, DataSetLibrary.DataSet.ActiveBoardFile().Bfix.ToArray, S_BTF_DT, DRCM, DRCG(0).gap, DRCG(0).DCD)    '2012/12/20
                End If

                ' Looks for drawn items of type 2 or 14 whose D-code entry in DC_TBL has type 15.
                ' The check only happens on mirrored sheets and stops at the first hit.
                If FLG = False Then
                    For j = 1 To 255
                        If AS_TF_IX(j).KASI = 0 Then

                            ya = AS_TF_IX(j).SP
                            Do While ya < AS_TF_IX(j).EP
                                TFDT = TF_DT(ya)
                                If TFDT.flg <> 0 Then
                                    ' A record with IID 9 is a jump. Its R(0) gives the next index
                                    ' to read, so the walk continues there without stepping by
                                    ' one.
                                    If TFDT.IID = 9 Then
                                        ya = TFDT.R(0)
                                        Continue Do
                                    End If
                                    Select Case TFDT.typ
                                        Case 2, 14
                                            ' DC_TBL(0).cd holds the count of table entries. The
                                            ' first entry whose cd equals the record's DCD decides
                                            ' the result.
                                            For LNo1 = 1 To DC_TBL(0).cd
                                                If DC_TBL(LNo1).cd = TFDT.DCD Then
                                                    If DC_TBL(LNo1).typ = 15 Then
                                                        FLG = True
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                    End Select

                                    ' This Exit For leaves the outer layer loop, not only the Do
                                    ' loop.
                                    If FLG = True Then Exit For  '2015/03/10
                                End If

                                ya += 1
                            Loop
                        End If
                    Next
                    ' For entries 270 and 271 (j = 0, 1), each record's R(7) selects a board
                    ' index. Side j of that board is then scanned, and only items on visible
                    ' layers count.
                    For j = 0 To 1
                        ya = AS_TF_IX(270 + j).SP
                        Do While ya < AS_TF_IX(270 + j).EP
                            TFDT = TF_DT(ya)
                            If TFDT.flg <> 0 Then
                                If TFDT.IID = 9 Then
                                    ya = TFDT.R(0)
                                    Continue Do
                                End If

                                BFIX = BF_IX(TFDT.R(7))
                                For A1 = BFIX.SP(j) To BFIX.EP(j) - 1
                                    BTFDT = BTF_DT(A1)
                                    If BTFDT.flg <> 0 Then
                                        Select Case BTFDT.typ
                                            Case 2, 14

                                                If AS_TF_IX(BTFDT.L).KASI = 0 Then
                                                    For LNo1 = 1 To DC_TBL(0).cd
                                                        If DC_TBL(LNo1).cd = BTFDT.DCD Then
                                                            If DC_TBL(LNo1).typ = 15 Then
                                                                FLG = True
                                                            End If
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                        If FLG = True Then Exit For  '2015/03/10
                                    End If
                                Next

                            End If
                            If FLG = True Then Exit For  '2015/03/10
                            ya += 1
                        Loop
                    Next
                End If
            End If
            ' WBAI gives the scale and WOFXY the offset. The window SX1 to SY2, read after
            ' CalcScale, sets the printer scaling.
            Ltu = WBAI(LNo)
            XK = WOFXY(0, LNo) : YK = WOFXY(1, LNo)

            Call CalcScale(Ltu, XK, YK, True)

            Dim aaa, bbb, kx, ky As Single

            aaa = Printer.PageEvent.Graphics.DpiX
            bbb = Printer.PageEvent.Graphics.DpiY

            ' Turns dots per inch into roughly dots per millimetre. At 600 dpi this gives about
            ' 23.62.
            kx = 0.03937006944444445 * aaa ' 2013/01/22
            ky = 0.03937006944444445 * bbb ' 2013/01/22

            ' xc and yc are device dots per drawing unit: the device capability, scaled by kx or
            ' ky, divided by the window width or height.
            xc = ((Printer.GetDeviceCapsP(4) * kx) / ((SX2 - SX1)))
            yc = ((Printer.GetDeviceCapsP(6) * ky) / ((SY2 - SY1)))
            DPP = New Common.DspAll()
            DPP.XC = xc     '2011/02/07
            DPP.YC = yc
            DPP.xcz = -1
            DPP.ycz = -1
            DPP.act_layer = ACT_SOU_NO
            ' The first WFLAG digit sets two things. Mod 3 gives the display width here, and div 3
            ' below picks the colour set. For example, "5" gives width 2 and colour set 1 (&H764).
            j = Val(Microsoft.VisualBasic.Left(WFLAG(LNo), 1))
            j = j Mod 3
            DPP.disp_width = j
            DPP.gerber_in = GBER_IN_SW : DPP.xmin = SX1 : DPP.ymin = SY1
            DPP.xmax = SX2 : DPP.ymax = SY2
            DPP.zx1 = -1 : DPP.zy1 = -1 : DPP.zx2 = -1 : DPP.zy2 = -1
            DPP.disp_sw = 1 : DPP.dot1 = PRI_DOT_SIZE : DPP.dot1_zm = 1.0#
            DPP.disp_hatch = SYS_PARA(2)
            ' A setting of -1 from SYS_PARA(2) becomes -2. -1 is then used only to turn hatching
            ' off, either through HatSW or the outline-only option.
            If DPP.disp_hatch = -1 Then DPP.disp_hatch = -2
            If HatSW = False Then DPP.disp_hatch = -1
            If Waku_Only.Checked = True Then DPP.disp_hatch = -1
            DPP.draw_mode = 13
            DPP.draw_color = 0 '2007/02/06
            DPP.cnt = 0
            DPP.disp_ref = Val(Ref_S.Text)
            DPP.REF_SW = Val(Mid(WFLAG(LNo), 2, 1))
            DPP.dev_type = 1 '2012/02/22
            WW(0).fromDspAll(DPP) '2013/01/26
            '*************************************************************************************************

            j = Val(Microsoft.VisualBasic.Left(WFLAG(LNo), 1))  '2011/02/06
            j = j \ 3
            If j = 0 Then
                Call Disp_Color_Call(&HB00)
            ElseIf (j = 1) Then
                Call Disp_Color_Call(&H764)
            Else
                Call Disp_Color_Call(&H39C)
            End If
            With DataSetLibrary.DataSet.ActiveBoardFile()
                If (PayViewer And &H40) <> 0 Then

                    mti = 0
                    If PcolTbl(0).col > 0 And PCK.Checked = True Then
                        ' Starts at 0 for no part layer. It becomes 270 if Play(0) is visible, and
                        ' 271 wins if Play(1) is also visible.
                        LNo1 = 0 : If AS_TF_IX(Play(0)).KASI = 0 Then LNo1 = 270
                        If AS_TF_IX(Play(1)).KASI = 0 Then LNo1 = 271

                        ' Unmirrored sheets draw from the board file's own Tfdt. Mirrored sheets
                        ' draw from S_TF_DT, which MirrorX has already flipped.
                        If Val(Microsoft.VisualBasic.Right(WFLAG(LNo), 1)) = 0 Then
                            Call Print_Parts_MK(LNo1, Mount_Men(LNo), AS_TF_IX, .Tfdt.ToArray, SX1, SY1, SX2, SY2, xc, _
                                                yc, PRI_DOT_SIZE, box(0).SelectedIndex, _
                                                Mid(WFLAG(LNo), 4, 1), mti, Mid(WFLAG(LNo), 1, 1))

                        Else
                            Call Print_Parts_MK(LNo1, Mount_Men(LNo), AS_TF_IX, S_TF_DT, SX1, SY1, SX2, SY2, xc, _
                                                yc, PRI_DOT_SIZE, box(0).SelectedIndex, _
                                                Mid(WFLAG(LNo), 4, 1), mti, Mid(WFLAG(LNo), 1, 1))
                        End If


                        ' mti is filled by Print_Parts_MK and copied into wx(23).
                        If mti = 1 Then  '2012/07/04
                            wx(23) = 1
                        Else
                            wx(23) = 0
                        End If
                    End If
                End If

                ' Same split: original arrays for unmirrored sheets, S_TF_DT and S_BTF_DT for
                ' mirrored ones. The board index array is shared by both.
                If Val(Microsoft.VisualBasic.Right(WFLAG(LNo), 1)) = 0 Then
                    Call DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(Printer.Hdc(), 0, AS_TF_IX, .Tfdt.ToArray, .Bfix.ToArray, .Bfdt.ToArray, WW)
                Else
                    Call DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(Printer.Hdc(), 0, AS_TF_IX, S_TF_DT, .Bfix.ToArray, S_BTF_DT, WW)
                End If
            End With


            ' The HDC taken for CppDispTfdata is released before DispNet2 draws through
            ' Printer.Graphics.
            Printer.ReleaseHdc()

            Call Disp_Color_Call(-1)
            If (Val(Mid(WFLAG(LNo), 3, 1)) <> 0) Then
                Call DispNet2(Mid(WFLAG(LNo), 3, 1), SX1, SY1, SX2, SY2, _
                              xc, yc, PRI_DOT_SIZE, box(0).SelectedIndex, Mid(WFLAG(LNo), 4, 1), Printer.Graphics())
                ' On mirrored sheets the DRC map is built again after the nets are drawn, using
                ' the same first-used-layer rectangle, through the overload that has no data
                ' arrays.
                If Val(Microsoft.VisualBasic.Right(WFLAG(LNo), 1)) = 1 Then
                    For j = 1 To 255
                        Dim w_f As Common.TFIndex = BoadFileModule.TF_IX(j)
                        If w_f.flg = 1 Then Exit For
                    Next
                    DRCM.R(0) = BoadFileModule.TF_IX(j).x1 : DRCM.R(1) = BoadFileModule.TF_IX(j).y1     '2012/02/29
                    DRCM.R(2) = BoadFileModule.TF_IX(j).x2 : DRCM.R(3) = BoadFileModule.TF_IX(j).y2
                    DRCM.m = 5 : DRCM.c(0) = 0.0 : DRCM.c(1) = 0.0 : DRCM.c(2) = 0.0 : DRCM.c(3) = 0.0 : DRCM.c(4) = 0.0
                    Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapAll(DRCM, DRCG(0).gap, DRCG(0).DCD)      '2012/12/20
                End If
            End If

            ' The caption is the sheet name plus a scale text. A WBAI of 0 uses resource 5674 in
            ' place of the number.
            If chkComment.Checked = True And PutTarget.SelectedIndex < 2 Then
                If WBAI(LNo) = 0.0# Then
                    Ltt = ResourcesGetString(5674)
                Else
                    Ltt = WBAI(LNo) & ResourcesGetString(473)
                End If
                Call StringPrint2(WNAME(LNo) & ResourcesGetString(76) & Ltt, Ltu, LNo, XK, YK)
            End If

            '*************************************************************************************************
        Next

        If LandSuppress = True Then
            SuppressLand(2)
        End If

        ' Shown once for the whole run if any mirrored sheet held a type-15 D-code item.
        If FLG Then MsgBox(ResourcesGetString(10002), , ResourcesGetString(5361))

        Exit Sub

    End Sub
    '2017/10/25 -Start

    Public Sub MirrorX(ByRef cx As Single)
        ' データ退避
        DataSetLibrary.DataSet.ActiveBaseFile().Tfdt.SaveDatas()
        ' S_NETS is sized from the count in NETS(0).X before the copy loop at the end fills
        ' indices 0 to that count.
        Call Common.ReDim_UTILITY.DoReDim(Of Common.NETPARA_MODULE.NETPARA)(FILE_LYOUT.S_NETS, NETS(0).X, False)

        Dim II, J, K As Integer
        Dim flgInside As Boolean '2011/02/06

        Dim XX As Single
        Dim F As Boolean '1999.02.13
        ' 座標を求める

        XX = cx

        ' F True with XX = cx is used for the layer data pass. The board pass below uses F False
        ' and XX 0.
        F = True
        ' Covers layers 1 to 255 and entries 270 to 273. Indices 256 to 269 are skipped. Only
        ' entries in use and visible on this sheet are mirrored.
        For II = 1 To 273                               '印刷用　1999.05.09
            If (II < 256 Or II >= 270) Then
                If AS_TF_IX(II).flg = 1 And AS_TF_IX(II).KASI = 0 Then
                    flgInside = False '2011/02/06
                    J = AS_TF_IX(II).SP
                    Do While J < AS_TF_IX(II).EP
                        ' IID 9 records are jumps to R(0). They are followed but never mirrored.
                        If S_TF_DT(J).IID = 9 Then
                            J = S_TF_DT(J).R(0)
                        Else
                            TFDT = S_TF_DT(J)

                            ' Each record is unpacked into WW1(0), transformed by MirrorCalc,
                            ' packed back and stored in S_TF_DT.
                            GETFIELD_TFDT(TFDT, WW1(0))
                            MirrorCalc(flgInside, F, XX, J) '2011/02/06 印刷には円弧幅対応なし
                            PUTFIELD_TFDT(TFDT, WW1(0))
                            S_TF_DT(J) = TFDT
                            J += 1
                        End If
                    Loop
                End If
            End If
        Next
        ' 回路パターンで
        DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.SaveDatas()
        XX = 0.0#
        F = False

        ' BF_IX(0).SP(0) - 1 is the number of board index entries walked, starting at 1. Both
        ' sides (J = 0, 1) are handled.
        For II = 1 To BF_IX(0).SP(0) - 1
            Dim BFIX As Common.BFIndex_MODULE.BFIndex
            BFIX = DataSetLibrary.DataSet.ActiveBoardFile().Bfix.GetAt(II)

            For J = 0 To 1
                Dim x1, y1 As Single
                x1 = BFIX.x1(J)
                ' This holds the original x2 despite its name, so that x2 can be restored below.
                y1 = BFIX.x2(J)

                Dim xx_value As Single
                xx_value = BFIX.x1(J)
                ' Mirrors the extent about 0: x1 = 10 and x2 = 30 become x1 = -30 and x2 = -10.
                BFIX.x1(J) = XX - BFIX.x2(J)
                BFIX.x2(J) = XX - xx_value

                If BFIX.EP(J) >= 0 Then
                    For K = BFIX.SP(J) To BFIX.EP(J) - 1
                        TFDT = S_BTF_DT(K)
                        GETFIELD_TFDT(TFDT, WW1(0))

                        MirrorCalc(flgInside, F, XX, K)
                        PUTFIELD_TFDT(TFDT, WW1(0))
                        S_BTF_DT(K) = TFDT
                    Next
                End If
                ' The original extents are put back before SetAt, so the stored index keeps its
                ' unmirrored x1 and x2.
                BFIX.x1(J) = x1
                BFIX.x2(J) = y1

            Next
            DataSetLibrary.DataSet.ActiveBoardFile().Bfix.SetAt(II, BFIX)

        Next
        'ネット用
        DataSetLibrary.DataSet.ActiveBoardFile().Nets.SaveDatas()

        ' Copies nets 0 to NETS(0).X into S_NETS. CppNetMoveAll then moves them against the
        ' mirrored S_TF_DT and S_BTF_DT.
        For II = 0 To NETS(0).X
            FILE_LYOUT.S_NETS(II) = NETS(II)
        Next
        DataSetLibrary.DataSet.Instance().CppFacade.CppNetMoveAll(FILE_LYOUT.S_NETS, S_TF_DT, S_BTF_DT)

    End Sub
    '2017/10/25 -End
End Class
