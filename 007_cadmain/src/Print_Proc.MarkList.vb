' Builds and outputs a mark list for the hole rows whose layer pair matches FR_TO. It first
' rescales the stored mark shapes in S_BTF_DT and places one mark per row into the TF buffer with
' MarkPut. It then draws that buffer on the printer DC through CppDispTfdata. Finally it draws a
' table of size, count, NTH flag and optional comment, either with Printer calls or with HPGL hp_*
' calls depending on chkHPGL. The remaining handlers update shared form state (FR_TO, HoleThr,
' WBAI, WFLAG, OutPrinter, UpFlg) and then call DispLayout to redraw.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.DataModule
Partial Class Print_Proc
    Inherits System.Windows.Forms.Form
#Region "変数"

#End Region

#Region "コントロール"
#End Region

    ''* マークリストの作成 (TFLP002 相当)
    ''
    ''	機能　　 : マークリストを作成し、出力する。
    ''	入力　　 : KIND    - 0:MARK 1:NC
    ''	        : MBai    - 表示倍率
    ''	出力　　 : NON
    ''	制約　　 :
    ''
    ''************************************************************************
    Public Sub MarkList(ByVal Kind As Short, ByVal MBai As Single)

        Dim MarkTmp As Boolean
        Dim Mlng As String
        Dim Mlng1 As String
        Dim MTHR As Single
        Dim MTHR2 As Single
        Dim TmpLeng As Double
        Dim MarkLeng As Single

        '----- TF データ初期化 ---- 
        AS_TF_IX(0).SP = 1
        ' Index 0 spans data positions 1 to 10000 and entry 270 is flagged with an empty 0..1
        ' range. AS_TF_DT is reallocated to indices 0..10000 and its count is reset, so each call
        ' starts from an empty TF buffer before MarkPut fills it.
        AS_TF_IX(0).EP = 10000
        AS_TF_IX(270).flg = 1
        AS_TF_IX(270).SP = 0
        AS_TF_IX(270).EP = 1
        AS_TF_IX(270).CNT = 0
        AS_TD_MAX = 10000
        ReDim AS_TF_DT(CInt(AS_TD_MAX))
        AS_TD_CNT = 0

        ' MarkLeng is the target size of a scaled mark. For example, with MBai 2, Kind 0 gives 3
        ' and Kind 1 gives 1.5.
        If Kind = 0 Then MarkLeng = 6 / MBai Else MarkLeng = 3 / MBai
        'マークリスト描画用の大きさの比率を設定
        '最大孔径を計算する。
        MTHR = 6 / MBai
        ' MTHR, set just above, is the row pitch. Every table offset below is a multiple of it, so
        ' the header, rows and divider lines stay aligned only while they all use the same
        ' factors.
        Dim bp, i1, i2, j As Integer
        Dim X, Y As Double
        Dim THR As Single
        Dim W1 As Single, W2 As Single
        Dim MaxR As Single
        Dim mx, my As Single
        Dim CNT0 As Integer
        Dim CNTT, MaxThr As Short
        Dim OldColor As Short
        Dim LineY As Single
        Dim LW As String
        Dim WS1 As String


        ' Kind 0 scales all "@" marks by one ratio. It first finds the largest width or height
        ' among the marks used by rows of the current layer pair in FR_TO. When those rows use no
        ' "@" mark, MaxR stays 0 and the "@" marks are left unscaled.
        If Kind = 0 Then
            MaxR = 0
            For i1 = 1 To HoleSetTbl(0).DCD
                If HoleSetTbl(i1).flg > 0 And
                 FR_TO(0) = HoleSetTbl(i1).ft(0) And FR_TO(1) = HoleSetTbl(i1).ft(1) Then
                    ' DCD_to_BP gives a mark number for the row, and one less than that number is
                    ' the index into S_BF_IX.
                    bp = CInt(DCD_to_BP(i1) - 1)
                    '型マーク
                    If S_BF_IX(bp).flg > 0 And Chr(S_BF_IX(bp).B_NM(0)) = "@" Then
                        ' The mark's extent comes from the first element of its y1/y2 and x1/x2
                        ' bounds, and the larger side is kept.
                        THR = S_BF_IX(bp).y2(0) - S_BF_IX(bp).y1(0)
                        If THR > MaxR Then MaxR = THR
                        THR = S_BF_IX(bp).x2(0) - S_BF_IX(bp).x1(0)
                        If THR > MaxR Then MaxR = THR
                    End If
                End If
            Next i1
        End If

        ' Walks every mark entry from 1 to S_BF_IX(0).SP(0)-1. Scaled values are written back into
        ' S_BTF_DT, so later drawing and later calls see the scaled shapes rather than the
        ' originals.
        For i1 = 1 To CInt(S_BF_IX(0).SP(0) - 1)
            '型マーク
            If S_BF_IX(i1).flg > 0 Then

                If Kind = 0 Then
                    ' Kind 0 skips every mark that is not an "@" mark, and skips all marks when
                    ' MaxR stayed 0, so the division below never divides by zero in this mode.
                    If Chr(S_BF_IX(i1).B_NM(0)) <> "@" Or MaxR = 0 Then Continue For
                Else
                    Dim LH As Single
                    Dim LWD As Single
                    LH = S_BF_IX(i1).y2(0) - S_BF_IX(i1).y1(0)
                    LWD = S_BF_IX(i1).x2(0) - S_BF_IX(i1).x1(0)
                    ' Kind 1 gives each mark its own ratio from its own larger side, so every mark
                    ' is fitted to MarkLeng separately.
                    If LH > LWD Then MaxR = LH Else MaxR = LWD
                End If

                ' For example, Kind 0 with MBai 2 gives MarkLeng 3; with MaxR 1.5 the ratio is 2,
                ' so the largest "@" mark becomes 3 wide and the others keep their proportions.
                MTHR2 = MarkLeng / MaxR
                i2 = CInt(S_BF_IX(i1).SP(0))
                ' Elements run from SP up to, but not including, EP.
                While (i2 < S_BF_IX(i1).EP(0))
                    If S_BTF_DT(i2).flg = 1 Then
                        BTFDT = S_BTF_DT(i2)

                        ' An IID 9 element is a jump: R(0) holds the next element index. The loop
                        ' continues from there without the normal increment.
                        If BTFDT.IID = 9 Then
                            i2 = CInt(BTFDT.R(0))
                            Continue While
                        Else
                            ' The number of leading R values scaled depends on typ: four for types
                            ' 1, 5 and 9, three for types 3 and 4, and two for types 2, 13 and 6.
                            ' Any other typ is copied back unchanged.
                            Select Case BTFDT.typ
                                Case 1, 5, 9
                                    BTFDT.R(0) = BTFDT.R(0) * MTHR2
                                    BTFDT.R(1) = BTFDT.R(1) * MTHR2
                                    BTFDT.R(2) = BTFDT.R(2) * MTHR2
                                    BTFDT.R(3) = BTFDT.R(3) * MTHR2
                                    If BTFDT.typ <> 5 Then
                                        ' For types 1 and 9, the packed fields are unpacked into
                                        ' WW1(0). When L(1) is 1, R(6) is also scaled, and the
                                        ' fields are then packed back into BTFDT.
                                        Declare_Nclstd.GETFIELD_TFDT(BTFDT, WW1(0))
                                        If WW1(0).L(1) = 1 Then
                                            BTFDT.R(6) = BTFDT.R(6) * MTHR2 'default KIND = 1の場合に設定する項目
                                        End If
                                        Declare_Nclstd.PUTFIELD_TFDT(BTFDT, WW1(0))
                                    End If
                                Case 2, 13
                                    BTFDT.R(0) = BTFDT.R(0) * MTHR2
                                    BTFDT.R(1) = BTFDT.R(1) * MTHR2
                                Case 3, 4
                                    BTFDT.R(0) = BTFDT.R(0) * MTHR2
                                    BTFDT.R(1) = BTFDT.R(1) * MTHR2
                                    BTFDT.R(2) = BTFDT.R(2) * MTHR2
                                Case 6
                                    BTFDT.R(0) = BTFDT.R(0) * MTHR2
                                    BTFDT.R(1) = BTFDT.R(1) * MTHR2
                            End Select

                            ' BTFDT is a working copy, so this write-back is what makes the
                            ' scaling stick.
                            S_BTF_DT(i2) = BTFDT
                        End If
                    End If
                    i2 = i2 + 1
                End While
            End If
        Next i1

        ' Sets the first mark position: one MTHR right of HTblX and 7/3 MTHR below HTblY. For
        ' example, with MTHR 3 the printer path gives Y = HTblY - 4.75, and the HPGL path gives X
        ' = HTblX + 3.6 and Y = HTblY - 5.5.
        X = CDbl(HTblX) + MTHR
        Y = CDbl(HTblY) - (MTHR * (7 / 3))
        If chkHPGL.Checked = False Then
            Y = Y + (MTHR * 0.75)
        Else
            X = X + (MTHR * 0.2)
            Y = Y + (MTHR * 0.5)
        End If
        ' Kind 1 marks are smaller, so Y is shifted by a third of MarkLeng.
        If (Kind = 1) Then Y = Y + (MarkLeng / 3)


        ' j counts the listed rows, and both frame heights below are computed from it.
        j = 0
        For i1 = 1 To HoleSetTbl(0).DCD
            If HoleSetTbl(i1).flg > 0 And
             FR_TO(0) = HoleSetTbl(i1).ft(0) And FR_TO(1) = HoleSetTbl(i1).ft(1) Then
                j = j + 1
                CNTT = CShort(HoleSetTbl(i1).DCD)
                ' Places one mark per listed row and steps Y down one MTHR per row, matching the
                ' text rows drawn later.
                MarkPut(X, Y, CNTT, Kind, HoleSetTbl(i1).Thr, -i1)
                Y = Y - MTHR
            End If
        Next i1

        '----- TFの描画 -----
        DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(
                                        Printer.Hdc(), IntPtr.Zero, AS_TF_IX, AS_TF_DT, S_BF_IX, S_BTF_DT, WW)
        ' Releases the DC obtained by Printer.Hdc() for the native draw, before any Printer
        ' drawing calls below.
        Printer.ReleaseHdc()


        'コメントがある分だけ、事前に横幅長さを設けておく。
        MarkTmp = False
        ' MarkTmp is set if any row in the table has a comment, including rows outside the current
        ' layer pair. This widens every table for that case.
        For i1 = 1 To HoleSetTbl(0).DCD
            If HoleSetTbl(i1).Comnt.Trim() <> "" Then MarkTmp = True
        Next
        Dim IIF_A, IIF_B, iif_c As Double
        ' Table widths in MTHR units: IIF_A is the printer frame, IIF_B is a printer row line, and
        ' iif_c is the HPGL frame.
        IIF_A = IIf(MarkTmp = True, 13.8, 7.3)
        IIF_B = IIf(MarkTmp = True, 14.8, 8.3)
        iif_c = IIf(MarkTmp = True, 15, 8)
        '字数に応じて帳票の大きさを変更
        If chkHPGL.Checked = False Then

            ' The printer color is saved here and restored after the table is drawn.
            OldColor = Printer.Color
            '----- 座標の決定 -----
            'オフセット移動量を計算
            W1 = CSng(CDbl(HTblX) - SX1)
            ' W1 and W2 make the table position relative to the sheet origin (SX1, SY2). In this
            ' path Y grows downward as rows advance.
            W2 = CSng(SY2 - CDbl(HTblY))

            '----- 器描画色 -----
            Printer.FontSize = 8
            Printer.DrawMode = 13
            Printer.DrawWidth = 1
            Printer.DrawStyle = 1
            Printer.Color = 0

            '----- 器矩 -----
            ' マーク項目の決定
            X = W1 + MTHR
            Y = W2 + MTHR
            ' The outer box runs from W2 down through the header, j data rows and the total row,
            ' which is (j+2)*MTHR in all.
            Printer.Line((X - MTHR), (Y - MTHR), (X + MTHR * IIF_A), (Y + (j + 1) * MTHR), 0, True, False)
            Printer.Line((X - MTHR), Y, (X + MTHR * IIF_A), Y, 0, False, False)
            ' The header baseline is raised 0.7 MTHR inside the header cell, and X returns to W1.
            Y = Y - MTHR * 0.7
            X = X - MTHR
            mx = CSng(X + MTHR * 0.15)
            my = CSng(Y)
            Printer.CurrentX = mx
            Printer.CurrentY = my

            LW = ""
            If Kind = 0 Then
                ' The header label is chosen by Kind, and the comment column label is appended
                ' only when comments exist.
                LW = UpgradeUtility.ResourcesGetString(DestID.msg_m46)
            Else
                LW = UpgradeUtility.ResourcesGetString(DestID.msg_m47)
            End If
            If MarkTmp = True Then
                LW = LW & "         " & UpgradeUtility.ResourcesGetString(DestID.msg_m50)
            End If
            Printer.DrawString(LW)

            Y = Y + MTHR
            CNT0 = 0
            MaxThr = 0
            bp = 1
            For i1 = 1 To HoleSetTbl(0).DCD
                If HoleSetTbl(i1).flg > 0 And
                 FR_TO(0) = HoleSetTbl(i1).ft(0) And FR_TO(1) = HoleSetTbl(i1).ft(1) Then
                    mx = CSng(X + MTHR * 1.82)
                    my = CSng(Y)
                    ' Builds the size text, with a second dimension appended as "AxB" when Size(1)
                    ' is non-zero.
                    Mlng = " " & Common.StringUtility.GDS(HoleSetTbl(i1).Size(0))
                    If HoleSetTbl(i1).Size(1) <> 0 Then
                        Mlng = Mlng & "X" & Common.StringUtility.GDS(HoleSetTbl(i1).Size(1))
                    End If
                    Mlng1 = Format(HoleSetTbl(i1).CNT, "######0")
                    ' "NTH" is shown only when the checkbox matching MARK_SW is checked and the
                    ' row's Thr is non-zero. Otherwise the column is filled with blanks to keep
                    ' the comment aligned.
                    If (((MARK_SW = 1) And (CheckNTH.Checked)) Or ((MARK_SW = 0) And (CheckNTH2.Checked))) Then
                        If HoleSetTbl(i1).Thr <> 0 Then '------ 2002/12/25 -----
                            LW = "   NTH"
                        Else
                            LW = "      "
                        End If
                    Else
                        LW = "      "
                    End If

                    If MarkTmp = True Then
                        LW = LW & "   " & Trim(HoleSetTbl(i1).Comnt)
                    End If

                    Printer.CurrentX = mx
                    Printer.CurrentY = my
                    ' Right-aligns the text: a size shorter than 11 characters is padded to 10,
                    ' and the count is padded to 6. For example, a 4-character size gets 6 leading
                    ' spaces.
                    If (Len(Mlng) < 11) Then
                        Printer.DrawString(Space(10 - Len(Mlng)) & Mlng & "   " & Space(6 - Len(Mlng1)) & Mlng1 & LW)
                    Else
                        Printer.DrawString(Mlng & Space(7 - Len(Mlng1)) & Mlng1 & LW)
                    End If
                    Y = Y + MTHR
                    ' Each row line lies 0.3 MTHR above the next baseline. After the loop, LineY
                    ' holds the last row's line, and the divider lines below stop there.
                    LineY = CSng(Y - MTHR * 0.3)
                    Printer.Line(X, LineY, (X + MTHR * IIF_B), LineY, 0, False, False)
                    ' CNT0 totals the counts of the listed rows only.
                    CNT0 = CNT0 + HoleSetTbl(i1).CNT
                    bp = bp + 1
                End If
            Next i1
            ' Redraws the last row line at the full frame width IIF_A.
            Printer.Line(X, LineY, (X + MTHR * IIF_A), LineY, 0, False, False)

            mx = CSng(X + MTHR * 0.8)
            my = CSng(Y)
            Printer.CurrentX = mx
            Printer.CurrentY = my
            ' The total uses thousands separators and is right-aligned in 8 characters after the
            ' msg_m04 label.
            Mlng1 = Format(CNT0, "###,##0")
            Printer.DrawString(UpgradeUtility.ResourcesGetString(DestID.msg_m04) & Space(8 - Len(Mlng1)) & Mlng1)

            ' Column dividers run from W2 to LineY at 1.8, 4.7 and 6.8 MTHR, plus 8.3 MTHR when
            ' comments exist.
            X = W1 + MTHR * 1.8
            '----- 2002/12/25 -----
            Printer.Line(X, W2, X, LineY, 0, False, False)
            X = W1 + MTHR * 4.7
            Printer.Line(X, W2, X, LineY, 0, False, False)
            X = W1 + MTHR * 6.8
            Printer.Line(X, W2, X, LineY, 0, False, False)
            If MarkTmp = True Then
                X = W1 + MTHR * 8.3
                Printer.Line(X, W2, X, LineY, 0, False, False)
            End If
            Printer.Color = OldColor

        Else
            '----- HPGL -----
            Mlng = ""
            Mlng1 = ""

            ' Selects the pen from HPGL_Pen(260) and then sets the character size. Any negative
            ' return from an hp_* call shows msg_m70 and leaves the sub, so IMPanel_Refresh is
            ' skipped and earlier HPGL output stays as drawn.
            If Common.Declare_Nclstd.hp_sel(HPGL_Pen(260)) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If
            If Common.Declare_Nclstd.hp_size(0.17, 0.24) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If

            '位置マーク
            X = CDbl(HTblX) + MTHR
            Y = CDbl(HTblY) - MTHR
            ' Draws four lines for the frame: the top at Y+MTHR, the bottom (j+1.3) rows lower,
            ' and the sides at X-MTHR/2 and at iif_c rows of width. In HPGL, Y decreases as rows
            ' go down.
            Declare_Nclstd.hp_line((X - MTHR / 2), (Y + MTHR), (X + MTHR * iif_c - MTHR / 2), Y + MTHR)
            Declare_Nclstd.hp_line((X + MTHR * iif_c - MTHR / 2), Y + MTHR, (X + MTHR * iif_c - MTHR / 2), (Y - ((j + 1.3) * MTHR)))
            Declare_Nclstd.hp_line((X + MTHR * iif_c - MTHR / 2), (Y - ((j + 1.3) * MTHR)), (X - MTHR / 2), (Y - ((j + 1.3) * MTHR)))
            Declare_Nclstd.hp_line((X - MTHR / 2), (Y - ((j + 1.3) * MTHR)), (X - MTHR / 2), Y + MTHR)

            '項目の表示
            TmpLeng = X
            ' Header labels sit at fixed MTHR offsets from TmpLeng. These offsets must match the
            ' row text and divider offsets below.
            WS1 = "MARK"
            If Declare_Nclstd.hp_text(WS1, (TmpLeng - 0.5), Y) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If

            WS1 = "SIZE"
            If Declare_Nclstd.hp_text(WS1, (TmpLeng + MTHR * 1.2 + 2), Y) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If

            WS1 = "COUNT"
            If Declare_Nclstd.hp_text(WS1, (TmpLeng + MTHR * 4.7 + 1 / 5), Y) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If
            '----- 2002/12/25 -----
            If MarkTmp = True Then
                WS1 = "COMMENT"
                If Declare_Nclstd.hp_text(WS1, (TmpLeng + MTHR * 7.5 + 5 / 2), Y) < 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                    Exit Sub
                End If
            End If
            ' The header separator is drawn MTHR/4 below the header baseline.
            Declare_Nclstd.hp_line((X - MTHR / 2), Y - (MTHR / 4), (X + MTHR * iif_c - MTHR / 2), Y - (MTHR / 4))

            CNT0 = 0
            MaxThr = 0
            bp = 1
            ' The first row starts one MTHR below the header. Text positions below are taken from
            ' TmpLeng, not from X.
            Y = Y - MTHR
            X = TmpLeng + MTHR * 2
            LW = ""
            For i1 = 1 To HoleSetTbl(0).DCD
                If HoleSetTbl(i1).flg > 0 And
                 FR_TO(0) = HoleSetTbl(i1).ft(0) And FR_TO(1) = HoleSetTbl(i1).ft(1) Then

                    Mlng = Common.StringUtility.GDS(HoleSetTbl(i1).Size(0))
                    If HoleSetTbl(i1).Size(1) <> 0 Then
                        ' Here the second dimension is formatted with "##0.0##" rather than GDS.
                        Mlng = Mlng & "X" & Format(HoleSetTbl(i1).Size(1), "##0.0##")
                    End If

                    '同じサイズが有ればカウント
                    If i1 > 1 Then
                        ' j is reused here, after the frame that needed it is already drawn. It
                        ' counts earlier rows with the same sizes, layer pair and Thr, whatever
                        ' their flg, and appends "(n)". For example, the third identical row gets
                        ' "(2)".
                        j = 0
                        For i2 = 1 To i1 - 1
                            If HoleSetTbl(i1).Size(0) = HoleSetTbl(i2).Size(0) And
                         HoleSetTbl(i1).Size(1) = HoleSetTbl(i2).Size(1) And
                         HoleSetTbl(i1).ft(0) = HoleSetTbl(i2).ft(0) And
                         HoleSetTbl(i1).ft(1) = HoleSetTbl(i2).ft(1) And
                         HoleSetTbl(i1).Thr = HoleSetTbl(i2).Thr Then
                                j = j + 1
                            End If
                        Next i2
                        If j > 0 Then Mlng = Mlng & "(" & CStr(j) & ")"
                    End If

                    ' The HPGL count has no thousands separators and is left-padded to 4
                    ' characters.
                    Mlng1 = Format$(HoleSetTbl(i1).CNT, "0")

                    If Declare_Nclstd.hp_text(Mlng, (TmpLeng + MTHR * 1.2 + 3 / 10), Y) < 0 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                        Exit Sub
                    End If

                    LW = Mlng1
                    If Len(LW) < 4 Then LW = Space(4 - Len(LW)) & LW

                    If Declare_Nclstd.hp_text(LW, (TmpLeng + MTHR * 4.7 + 6 / 10), Y) < 0 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                        Exit Sub
                    End If

                    If (((MARK_SW = 1) And (CheckNTH.Checked)) Or ((MARK_SW = 0) And (CheckNTH2.Checked))) Then
                        If HoleSetTbl(i1).Thr <> 0 Then
                            If Declare_Nclstd.hp_text("NTH", (TmpLeng + MTHR * 6.3 + 3 / 10), Y) < 0 Then
                                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                                Exit Sub
                            End If
                        End If
                    End If

                    'コメント出力
                    ''----- 2002/12/25 -----
                    If MarkTmp = True Then
                        LW = Trim(HoleSetTbl(i1).Comnt)
                        If Len(LW) > 0 Then
                            If Declare_Nclstd.hp_text(LW, (TmpLeng + MTHR * 7.5 + 3 / 10), Y) < 0 Then
                                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Draws each row separator MTHR/4 below its baseline, across the full frame
                    ' width.
                    Declare_Nclstd.hp_line((TmpLeng - MTHR / 2), (Y - (MTHR / 4)), (TmpLeng + MTHR * iif_c - MTHR / 2), Y - MTHR / 4)
                    Y = Y - MTHR
                    CNT0 = CNT0 + HoleSetTbl(i1).CNT
                    bp = bp + 1
                End If
            Next i1

            Mlng1 = Format$(CNT0, "###,##0")
            ' The total line starts at TmpLeng with ten spaces and "TOTAL", then the total count
            ' run through LSpace with 7.
            If Declare_Nclstd.hp_text(Space(12 - 2) & "TOTAL" & Common.StringUtility.LSpace(Mlng1, 7), TmpLeng, Y) < 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(DestID.msg_m70), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(DestID.msg_m66))
                Exit Sub
            End If
            ' Y steps back up one row, so the dividers end at the last row separator rather than
            ' below the total.
            Y = Y + MTHR

            ' Vertical dividers run from HTblY at 1.2, 4.7 and 6.3 MTHR, plus 7.5 MTHR when
            ' comments exist.
            Declare_Nclstd.hp_line((TmpLeng + MTHR * 1.2), CDbl(HTblY), (TmpLeng + MTHR * 1.2), (Y - (MTHR / 4)))
            Declare_Nclstd.hp_line((TmpLeng + MTHR * 4.7), CDbl(HTblY), (TmpLeng + MTHR * 4.7), (Y - (MTHR / 4)))
            Declare_Nclstd.hp_line((TmpLeng + MTHR * 6.3), CDbl(HTblY), (TmpLeng + MTHR * 6.3), (Y - (MTHR / 4)))
            'コメント枠の出力
            '----- 2002/12/25 -----
            If MarkTmp = True Then
                Declare_Nclstd.hp_line((TmpLeng + MTHR * 7.5), CDbl(HTblY), (TmpLeng + MTHR * 7.5), (Y - (MTHR / 4)))
            End If
        End If

        ' Reached on both output paths, but not after an early Exit Sub.
        IMPanel_Refresh()
    End Sub


    Private Sub chkHPGL_CheckedChanged(
    ByVal sender As System.Object,
    ByVal e As System.EventArgs) _
    Handles chkHPGL.CheckedChanged
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH

        PRI_MODE_GET_SET()

        ' Redraws the paper box before the mode-specific settings are applied.
        UsePaper_DrawBox(True, "A4*", False)

        ' Printer mode enables preview and sets OutPrinter. HPGL mode disables preview and selects
        ' the A4 entry from PaperCollection; if there is no A4 entry, SelectPaper is left
        ' unchanged.
        If chkHPGL.Checked = False Then
            CMD_PRI.Text = UpgradeUtility.ResourcesGetString(DestID.msg_m37)
            CMD_PRE.Enabled = True
            CMD_COLOR.Text = UpgradeUtility.ResourcesGetString(DestID.msg_m19)
            OutPrinter = True
        Else
            CMD_PRI.Text = UpgradeUtility.ResourcesGetString(DestID.msg_m43)
            CMD_PRE.Enabled = False
            CMD_COLOR.Text = UpgradeUtility.ResourcesGetString(DestID.msg_m20)
            For Each itm_x As System.Drawing.Printing.PaperSize In PaperCollection
                If itm_x.PaperName = "A4" Then
                    SelectPaper = itm_x
                    Exit For
                End If
            Next itm_x
            OutPrinter = False

        End If

        ' UpFlg is set before DispLayout redraws with the new mode.
        UpFlg = True
        DispLayout()

    End Sub

    ''' <summary>
    ''' Reselecting the pair already in FR_TO does nothing. Otherwise the hole table is built if it
    ''' is empty, MTYP and MCOL are sized to DCD+7, and the layout is redrawn. FR_TO takes the new
    ''' pair only after DispLayout has run, and M0_POS is reset to -1 first.
    ''' </summary>
    Private Sub ThrList_Click(
   ByVal sender As System.Object,
   ByVal e As System.EventArgs) _
   Handles ThrList.Click
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH

        If (FR_TO(0) = HoleThr(0, ThrList.SelectedIndex + 1)) And
           (FR_TO(1) = HoleThr(1, ThrList.SelectedIndex + 1)) Then Exit Sub

        '----- ﾊｲ ﾎﾟﾘｺﾞﾝ ｾｯﾄ -----
        If HoleSetTbl(0).DCD = 0 Then Call HOLE_DATA_TBL_SET(0, 1)
        ReDim MTYP(HoleSetTbl(0).DCD + 7)
        ReDim MCOL(HoleSetTbl(0).DCD + 7)
        HOLE_TBL_LABEL_SET()

        DispLayout()

        M0_POS(0) = -1
        M0_POS(1) = -1

        FR_TO(0) = HoleThr(0, ThrList.SelectedIndex + 1)
        FR_TO(1) = HoleThr(1, ThrList.SelectedIndex + 1)

    End Sub

    Private Sub ThrList_ItemCheck(
    ByVal sender As Object,
    ByVal e As System.Windows.Forms.ItemCheckEventArgs) _
    Handles ThrList.ItemCheck
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH
        'HHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHHH

        If ThrList.GetItemChecked(e.Index) Then
            ' ItemCheck fires before the check state changes, so GetItemChecked returns the old
            ' state. An item being unchecked stores 0 and an item being checked stores 1, at list
            ' index + 1.
            HoleThr(2, e.Index + 1) = 0
        Else
            HoleThr(2, e.Index + 1) = 1
        End If
    End Sub

    Private Sub BAIRT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAIRT.SelectedIndexChanged
        ' Changes made during initialization are ignored.
        If IsInitialize Then Exit Sub

        ' Matches the text against BAIR(1..8) and stores the paired BAIR_N value in WBAI(TNO). If
        ' nothing matches, WBAI(TNO) is left unchanged.
        For i As Int16 = 1 To 8
            If BAIRT.Text = BAIR(i) Then
                WBAI(TNO) = BAIR_N(i)
                Exit For
            End If
        Next
        DispLayout()
        UpFlg = True
    End Sub

    Private Sub AnaDisp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AnaDisp.CheckedChanged
        Dim BFLG As Short

        ' The first character of WFLAG(TNO) becomes the SENHB index, plus 3 when AnaDisp is
        ' checked, and the last three characters are kept. For example, index 1 checked gives "4"
        ' followed by the old last three characters.
        BFLG = CShort(SENHB.SelectedIndex)
        If AnaDisp.Checked = True Then BFLG = BFLG + 3
        WFLAG(TNO) = CStr(BFLG) & VB.Right(WFLAG(TNO), 3)
        UpFlg = True
    End Sub

    Private Sub vScroll_AllScrollEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles v2.Scroll, V0.Scroll, V01.Scroll, V3.Scroll
        ' Acts only when a scroll ends, then dispatches to the matching change handler by
        ' comparing window handles.
        If eventArgs.Type <> Windows.Forms.ScrollEventType.EndScroll Then Exit Sub
        Select Case CType(eventSender, System.Windows.Forms.ScrollBar).Handle
            Case V0.Handle : V0_Change(eventArgs.NewValue)
            Case V01.Handle : V01_Change(eventArgs.NewValue)
            Case v2.Handle : v2_Change(eventArgs.NewValue)
            Case V3.Handle : V3_Change(eventArgs.NewValue)
        End Select
    End Sub
End Class
