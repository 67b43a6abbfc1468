' Maps the rows of the Pcnv table, where each row pairs a P number with a layer number (LNO), an
' attribute (L_ZOK) and two palette colours, into the active board's Tfix table and into per-P
' display tables, and lays out this form's rows of labels from them. SORT_DT orders Pcnv by P
' number and then layer number; RONRI_DISP_SET relies on that order to group consecutive rows into
' the P_L, L_Z, L_CL, L_CF and LON_NO tables, and RONRI_DISP reads those tables to fill the
' labels. P_LAY_DISP sets PNO_MAX and NAI_MAX, positions the controls, and then calls
' RONRI_DISP_SET followed by RONRI_DISP. BUHIN_LAY_SET writes Pcnv into Tfix, and ZOKU_MAP_SET
' finds the first free attribute in each range. InitErrMsg, SetErrMsg and PrintErrMsg build a text
' report in txtBuf and show it only when messages follow the header.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
Partial Friend Class P_LAY
    Inherits System.Windows.Forms.Form

    '''<summary>
    ''' 一貫部品レイヤ設定 
    ''' </summary>
    Public Sub BUHIN_LAY_SET()
        Dim c_cnt As Short
        Dim PL As Short
        Dim Work_PL As Short
        Dim LNO As Short
        Dim LAY_ZOK As Short
        Dim TF As TFIndex
        Dim tmp_act_sou_no As Short

        ' Stays 0 unless some Pcnv row uses the layer number held in ACT_SOU_NO; that number is
        ' restored at the end only in that case.
        tmp_act_sou_no = 0

        ' Pcnv(0).PNo holds the row count, and the rows themselves start at index 1; each row's
        ' LNO is also its index in Tfix.
        For c_cnt = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
            LNO = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).LNO
            LAY_ZOK = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).L_ZOK

            DataSetLibrary.DataSet.ActiveBoardFile.TFDT_SOU_set(LNO)
            TF = DataSetLibrary.DataSet.ActiveBoardFile.Tfix.GetAt(LNO)
            TF.PNo = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).PNo
            TF.L_ZOK = LAY_ZOK
            ' Attributes 61 to 120 give POJ 2, and every other value gives POJ 1; for example, 75
            ' gives 2 while 30 or 121 give 1.
            If LAY_ZOK >= 61 And LAY_ZOK <= 120 Then
                TF.POJ = 2
            Else
                TF.POJ = 1
            End If
            TF.LNO = LNO
            TF.L_COL = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).L_COL
            TF.F_COL = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).F_COL
            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetAt(LNO, TF)
            If LNO = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO Then
                tmp_act_sou_no = DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO
            End If
        Next c_cnt
        ' Cleared while Tfix is rebuilt; it is set back below only if the old value was found
        ' among the Pcnv rows.
        DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO = 0

        ' Second pass over layer numbers 1 to 255. An entry with flg 1 that no Pcnv row names is
        ' reset, with its flag and both colours set to 0. Entries named in Pcnv jump past SetAt,
        ' so the values written in the first loop stay. Entries without flg 1 are written back
        ' unchanged.
        For LNO = 1 To 255
            TF = DataSetLibrary.DataSet.ActiveBoardFile.Tfix.GetAt(LNO)
            If TF.flg = 1 Then
                For PL = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
                    If DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(PL).LNO = LNO Then
                        GoTo BUHIN_LAY_SET_NEXT0
                    End If
                Next PL
                TF.flg = 0
                TF.F_COL = 0
                TF.L_COL = 0
            End If
            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetAt(LNO, TF)
BUHIN_LAY_SET_NEXT0:
        Next LNO

        Work_PL = 0
        EE_Module1.LAY_COL_NAME_SET(Work_PL)
        If tmp_act_sou_no <> 0 Then
            ' Looks up the remembered number in SOU_NO_TOU and passes the zero-based index to
            ' CSOU_Click; a match at LNO 3 gives CSOU_Click(2). ACT_SOU_NO is restored even when
            ' no match is found.
            For LNO = 1 To DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX
                If DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(LNO) = tmp_act_sou_no Then
                    Work_PL = LNO - 1
                    GLOBAL_Renamed.CSOU_Click(Work_PL)
                    Exit For
                End If
            Next LNO
            DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO = tmp_act_sou_no
        End If

    End Sub

    Public Sub RAND_and_HASEI_BUHIN_UPDATE()
    End Sub

    Private Sub InitErrMsg()
        txtBuf.Clear()
        ' Header lines: a title with today's date, a blank line, the file name and another blank
        ' line.
        Me.SetText((("＝＝＝＜＜＜   " & ResourcesGetString(7652)) & "   ＞＞＞＝＝＝") & Space(6) & CStr(Today))
        Me.SetText("")
        Me.SetText(ResourcesGetString(2366) & DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
        Me.SetText("")
        ' Records how many header lines there are, so PrintErrMsg can tell whether any messages
        ' were added after them.
        txtHead = txtBuf.Count()
    End Sub

    Private Sub PrintErrMsg()
        ' When only the header is present, no message box is shown and no file is written.
        If txtBuf.Count() <= txtHead Then Exit Sub
        Call MsgBox(ResourcesGetString(7657), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Dim PGF As String = PathUtility.PUT_DIR & ResourcesGetString(7652) '書き込むファイル
        FileUtility.ReportWriter(PGF, txtBuf)
        ShellUtility.Wpad(PGF)  '書き込まれたファイルをメモ帳で開く
    End Sub


    ''' <summary>
    ''' NO selects one of two message forms, and any other value adds nothing. tf and tt become a P
    ''' range, so tf 2 and tt 5 give "(P2-P5)". The two TFDT.R values are formatted with up to four
    ''' decimals, so 12.5 and 3.25 give "(12.5,3.25)".
    ''' </summary>
    Private Sub SetErrMsg(ByVal NO As Short, ByVal tf As Short, ByVal tt As Short)
        Dim WORK1 As String
        Dim WORK2 As String
        WORK1 = "(P" & CStr(tf) & "-P" & CStr(tt) & ")"
        WORK2 = "(" & VB6.Format(DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0), "###0.####") & "," & VB6.Format(DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1), "###0.####") & ")"
        Select Case NO
            Case 1
                Me.SetText(ResourcesGetString(7653) & "( " & ResourcesGetString(7656) & WORK1 & " " & ResourcesGetString(4602) & WORK2 & " )")
            Case 2
                Me.SetText(ResourcesGetString(7654) & "( " & ResourcesGetString(7655) & WORK1 & " " & ResourcesGetString(4602) & WORK2 & " )")
        End Select
    End Sub

    Private Sub SetText(ByRef s As String)
        ' Every report line, header included, goes through here into txtBuf.
        txtBuf.Add(s)

    End Sub

    Public Sub ZOKU_MAP_SET()
        Dim WK As Short
        Dim i As Short
        ' The map is cleared from 1 to 320 before the attributes of the current rows are marked.
        For WK = 1 To 320
            ZOKU_MAP(WK) = 0
        Next WK
        ' Starts at 0, so the L_ZOK of row 0 is marked as well.
        For WK = 0 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
            i = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(WK).L_ZOK
            ZOKU_MAP(i) = 1
        Next WK
        'TP0
        For WK = 31 To 60
            ' EXT0(0) receives the lowest unused offset in 31 to 60; if 31 and 32 are used but 33
            ' is free, it gets 3. When the whole range is used, EXT0 keeps its previous value; the
            ' same holds for the three loops below.
            If ZOKU_MAP(WK) = 0 Then
                EXT0(0) = WK - 30 : Exit For
            End If
        Next WK
        For WK = 61 To 90
            'TJ0
            If ZOKU_MAP(WK) = 0 Then
                EXT0(1) = WK - 60 : Exit For
            End If
        Next WK
        For WK = 91 To 120
            'NAI0
            If ZOKU_MAP(WK) = 0 Then
                EXT0(2) = WK - 90 : Exit For
            End If
        Next WK
        ' This range stops at 318, so the offsets run from 1 to 198.
        For WK = 121 To 318
            'P00
            If ZOKU_MAP(WK) = 0 Then
                EXT0(3) = WK - 120 : Exit For
            End If
        Next WK

    End Sub

    Public Sub SORT_DT()
        Dim tmpPCNV As PC_TBL
SORT_DT_TOP:
        Dim c_cnt As Short
        Dim c_cnt_sv As Short
        Dim code As Single
        Dim code_sv As Single
        For c_cnt = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
            ' The sort key is PNo*1000+LNO, so P 2 with layer 15 gives 2015; rows order by P
            ' number first and then by layer number while LNO stays below 1000.
            code = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).PNo * 1000 + DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt).LNO
            For c_cnt_sv = c_cnt + 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
                code_sv = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt_sv).PNo * 1000 + DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt_sv).LNO
                If code > code_sv Then
                    tmpPCNV = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt)
                    DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt_sv)
                    DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(c_cnt_sv) = tmpPCNV
                    ' After any swap the scan restarts from the first row, so the method returns
                    ' only when no pair is out of order. RONRI_DISP_SET depends on this, because
                    ' it needs rows with the same P number to be adjacent.
                    GoTo SORT_DT_TOP
                End If
            Next c_cnt_sv
        Next c_cnt
    End Sub

    Public Sub P_LAY_DISP(ByRef m As Short)
        '表示列、番号、名称の表示

        Dim wl_cnt, js_cnt, PNO As Short
        Dim COL_HEIGHT, BASE_HEIGHT, BASE_HEIGHT2 As Single
        PNO_MAX = DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo
        PNO = PNO_MAX
        ' Heights are in twips and converted to pixels for each control; each further row sits 360
        ' twips below the one before it.
        BASE_HEIGHT = 465
        BASE_HEIGHT2 = 421
        COL_HEIGHT = 405
        NAI_MAX = 0 '最大層数
        js_cnt = 0

        ' All colour boxes are hidden first; the loop below shows them again only for rows 2 to 7.
        For wl_cnt = 1 To 6
            LC.Item(wl_cnt).Visible = False
            FC.Item(wl_cnt).Visible = False
        Next

        For wl_cnt = 1 To PNO

            ' Only P numbers 2 to 7 get a row label and colour boxes at index wl_cnt-1; for wl_cnt
            ' 2, BASE_HEIGHT becomes 825 and PN_L(1) reads "P2".
            If wl_cnt > 1 And wl_cnt < 8 Then
                BASE_HEIGHT += 360
                PN_L.Item(wl_cnt - 1).Top = System.Math.Round(VB6.TwipsToPixelsY(BASE_HEIGHT))
                PN_L.Item(wl_cnt - 1).Text = "P" & CStr(wl_cnt)
                PN_L.Item(wl_cnt - 1).Visible = True


                COL_HEIGHT += 360


                LC.Item(wl_cnt - 1).Top = System.Math.Round(VB6.TwipsToPixelsY(COL_HEIGHT))
                FC.Item(wl_cnt - 1).Top = System.Math.Round(VB6.TwipsToPixelsY(COL_HEIGHT))

                LC.Item(wl_cnt - 1).Visible = True
                FC.Item(wl_cnt - 1).Visible = True

            End If
            ' P_ZOK decides which side label is placed. For 1 or 3, the first such P uses TP_BT(0)
            ' and later ones use TP_BT(1), because js_cnt becomes 1. For 2, NAI_MAX is counted but
            ' only the first four NAI_L labels are placed. For 0, GR_L is placed.
            Select Case DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(wl_cnt).P_ZOK
                Case 1, 3
                    TP_BT.Item(js_cnt).Top = System.Math.Round(VB6.TwipsToPixelsY(BASE_HEIGHT2))
                    If m = 0 Then
                        If DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(wl_cnt).P_ZOK = 1 Then
                            TP_BT.Item(js_cnt).Text = ResourcesGetString(7921)
                        Else
                            TP_BT.Item(js_cnt).Text = ResourcesGetString(7922)
                        End If
                    End If
                    js_cnt = 1
                    BASE_HEIGHT2 += 360
                Case 2
                    NAI_MAX = NAI_MAX + 1
                    If NAI_MAX >= 1 And NAI_MAX < 5 Then
                        NAI_L(NAI_MAX - 1).Top = System.Math.Round(VB6.TwipsToPixelsY(BASE_HEIGHT2))
                        NAI_L(NAI_MAX - 1).Visible = True
                        BASE_HEIGHT2 += 360
                    End If
                Case 0
                    GR_L.Top = System.Math.Round(VB6.TwipsToPixelsY(BASE_HEIGHT2))
                    BASE_HEIGHT2 += 360
            End Select
        Next wl_cnt
        ' The swap label and image are placed relative to GR_L, so this must follow the loop that
        ' positions GR_L.
        lblSwap.Top = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(GR_L.Top) + 449))
        lblSwap.Left = System.Math.Round(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(GR_L.Left) + 60))
        imgSwap.Top = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(lblSwap.Top) - 150))
        imgSwap.Left = System.Math.Round(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(lblSwap.Left) - 420))

        ' RONRI_DISP reads the tables that RONRI_DISP_SET fills, and both need PNO_MAX and NAI_MAX
        ' as set above.
        RONRI_DISP_SET()
        RONRI_DISP()
        ' With more than seven P numbers, the last two rows show the last two P numbers, so PNO 10
        ' gives "P9" and "P10", and TP_BT(1) and GR_L move to fixed positions.
        If PNO > 7 Then
            PN_L.Item(5).Text = "P" & CStr(PNO - 1)
            TP_BT.Item(1).Top = System.Math.Round(VB6.TwipsToPixelsY(2221))
            PN_L.Item(6).Text = "P" & CStr(PNO)
            GR_L.Top = System.Math.Round(VB6.TwipsToPixelsY(2581))
        End If
        ' Rows from index PNO to 6 are hidden; PNO 4 hides indices 4, 5 and 6.
        If PNO < 7 Then
            For wl_cnt = PNO To 6
                R_NO.Item(wl_cnt).Visible = False
                R_NM.Item(wl_cnt).Visible = False
                PN_L.Item(wl_cnt).Visible = False
            Next wl_cnt
        End If
        For wl_cnt = 0 To 3
            If wl_cnt < NAI_MAX Then
                NAI_L(wl_cnt).Visible = True
            Else
                NAI_L(wl_cnt).Visible = False
            End If
        Next wl_cnt
        ' Only four NAI rows fit. The scroll bar's Maximum includes LargeChange-1 so that Value
        ' can reach NAI_MAX-4; with NAI_MAX 6 and LargeChange 1, Maximum is 2 and Value runs from
        ' 0 to 2.
        If NAI_MAX > 4 Then
            VS1.Minimum = 0
            VS1.Maximum = NAI_MAX - 4 + VS1.LargeChange - 1
            VS1.Visible = True
        Else
            VS1.Visible = False
        End If
        ' Sizes chain downward. RONRI ends 60 twips below GR_L, fraPlay ends at RONRI's bottom and
        ' CMD_PL sits under fraPlay. The form height is its non-client part plus CMD_PL's bottom
        ' edge.
        RONRI.Height = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(GR_L.Top) + VB6.PixelsToTwipsY(GR_L.Height) + 60))
        fraPlay.Height = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(RONRI.Top) + VB6.PixelsToTwipsY(RONRI.Height)))

        CMD_PL.Left = fraPlay.Left
        CMD_PL.Top = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fraPlay.Top) + VB6.PixelsToTwipsY(fraPlay.Height)))

        Me.Height = System.Math.Round(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height) + VB6.PixelsToTwipsY(CMD_PL.Top) + VB6.PixelsToTwipsY(CMD_PL.Height)))
        '3つの時にタイトルを変更する
        If PNO_MAX = 3 Then
            If DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(1).P_ZOK = 3 Or DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(2).P_ZOK = 3 Then
                Me.Text = ResourcesGetString(5148)
                TP_BT.Item(1).Visible = True
            Else
                Me.Text = ResourcesGetString(5147)
                TP_BT.Item(1).Visible = True
            End If
        Else
            ' The title includes PNO_MAX-1. TP_BT(1) is hidden when PNO_MAX is exactly 2.
            Me.Text = ResourcesGetString(5146) & PNO_MAX - 1 & ResourcesGetString(4529)
            If PNO_MAX = 2 Then
                TP_BT.Item(1).Visible = False
            Else
                TP_BT.Item(1).Visible = True
            End If
        End If
    End Sub

    Private Sub Swap(ByRef j As Short, ByRef PNo As Short)

        Dim c_cnt As Short

        ' A P number listed in sw_no(1..sw_id) gets its label's two colours reversed; any other P
        ' number gets the normal colours.
        For c_cnt = 1 To sw_id
            If PNo = sw_no(c_cnt) Then
                PN_L.Item(j).BackColor = System.Drawing.ColorTranslator.FromOle(sw_fc)
                PN_L.Item(j).ForeColor = System.Drawing.ColorTranslator.FromOle(sw_bc)
                Exit Sub
            End If
        Next c_cnt
        PN_L.Item(j).BackColor = System.Drawing.ColorTranslator.FromOle(sw_bc)
        PN_L.Item(j).ForeColor = System.Drawing.ColorTranslator.FromOle(sw_fc)
    End Sub

    Private Sub Disp(ByRef j As Short, ByRef s As String)
        Dim w As Integer
        Dim h As Integer
        Dim c_cnt As Short
        Dim org_len As Short
        R_NO.Item(j).Visible = False
        ' The label's fixed size is saved in twips. AutoSize is turned on only to measure the
        ' text, and then the saved size is restored.
        w = System.Math.Round(VB6.PixelsToTwipsX(R_NO.Item(j).Width))
        h = System.Math.Round(VB6.PixelsToTwipsY(R_NO.Item(j).Height))
        R_NO.Item(j).AutoSize = True
        R_NO.Item(j).Text = s
        If VB6.PixelsToTwipsX(R_NO.Item(j).Width) > w Then
            org_len = Len(s)
            ' Characters are dropped from the end until the text fits the saved width. If even one
            ' character is too wide, s is left whole. Because s is ByRef, the caller's string
            ' receives the trimmed text.
            For c_cnt = org_len - 1 To 1 Step -1
                R_NO.Item(j).Text = Microsoft.VisualBasic.Left(s, c_cnt)
                If VB6.PixelsToTwipsX(R_NO.Item(j).Width) <= w Then
                    s = R_NO.Item(j).Text
                    Exit For
                End If
            Next
        End If
        R_NO.Item(j).AutoSize = False
        R_NO.Item(j).Width = System.Math.Round(VB6.TwipsToPixelsX(w))
        R_NO.Item(j).Height = System.Math.Round(VB6.TwipsToPixelsY(h))
        R_NO.Item(j).Text = s
    End Sub


    Private Sub NM_SETR(ByRef j As Short, ByRef LNO As Short, ByRef ZK As Short)

        R_NM.Item(j).Visible = True
        ' Attribute 0 leaves the name blank; otherwise the label shows the layer number and the
        ' attribute's layer name, as in " 12:" followed by that name.
        If ZK = 0 Then
            R_NM.Item(j).Text = ""
        Else
            R_NM.Item(j).Text = " " & LNO & ":" & DataSetLibrary.DataSet.Instance.Atr.LayerName(ZK)
        End If
    End Sub

    Private Sub COL_SET(ByRef j As Short, ByRef CCL As Integer, ByRef CCF As Integer)

        ' PaletteRGB turns each palette index into an OLE colour for the two boxes.
        LC.Item(j).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(CCL))
        FC.Item(j).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(CCF))

    End Sub

    Public Sub RONRI_DISP()
        Dim CCF, CCL As Integer
        Dim p_cnt, wl_cnt, P_W, p_no, zok, w2 As Short
        Dim lon_str As String
        P_W = PNO_MAX
        ' The scroll offset applies only while there are more than four NAI rows.
        If NAI_MAX > 4 Then
            w2 = VS1.Value
        Else
            w2 = 0
        End If
        wl_cnt = 0
        ' Any selection other than 1 shows layer-number strings from LON_NO, and selection 1 shows
        ' the layer names. Both paths use only each P number's first layer for colours and names.
        If RONRI.SelectedIndex <> 1 Then

            For p_cnt = 0 To P_W - 1
                ' Row 0 is P1. The next rows, up to five in all, show P numbers shifted by the
                ' scroll offset, and the last two P numbers fill the remaining rows without the
                ' shift. For PNO_MAX 8, NAI_MAX 6 and offset 1, the rows read P1, P3, P4, P5, P6,
                ' P7 and P8.
                If p_cnt > 0 And p_cnt <= NAI_MAX And wl_cnt < 5 Then
                    p_no = p_cnt + 1 + w2
                    lon_str = LON_NO(p_no)
                    Disp(wl_cnt, lon_str)
                    PN_L.Item(wl_cnt).Text = "P" & CStr(p_no)

                    Swap(wl_cnt, p_no)
                    R_NO.Item(wl_cnt).Visible = True
                    CCL = L_CL(p_no, 1)
                    CCF = L_CF(p_no, 1)

                    COL_SET(wl_cnt, CCL, CCF)
                    wl_cnt = wl_cnt + 1
                ElseIf wl_cnt < 7 And (p_cnt = 0 Or p_cnt >= P_W - 2) Then
                    p_no = p_cnt + 1
                    Swap(wl_cnt, p_no)
                    lon_str = LON_NO(p_no)
                    Disp(wl_cnt, lon_str)
                    R_NO.Item(wl_cnt).Visible = True
                    CCL = L_CL(p_no, 1)
                    CCF = L_CF(p_no, 1)
                    COL_SET(wl_cnt, CCL, CCF)
                    wl_cnt = wl_cnt + 1
                End If
            Next p_cnt

        Else

            For p_cnt = 0 To P_W - 1
                ' Here the middle rows are limited by p_cnt<5 rather than by NAI_MAX.
                If p_cnt > 0 And p_cnt < 5 Then
                    p_no = p_cnt + 1 + w2
                    zok = P_L(p_no, 1)
                    NM_SETR(wl_cnt, zok, L_Z(p_no, 1))
                    PN_L.Item(wl_cnt).Text = "P" & CStr(p_no)

                    Swap(wl_cnt, p_no)
                    CCL = L_CL(p_no, 1)
                    CCF = L_CF(p_no, 1)

                    COL_SET(wl_cnt, CCL, CCF)
                    wl_cnt = wl_cnt + 1
                ElseIf wl_cnt < 7 And (p_cnt = 0 Or p_cnt >= P_W - 2) Then
                    p_no = p_cnt + 1
                    Swap(wl_cnt, CShort(p_no))
                    zok = P_L(p_no, 1)
                    CCL = L_CL(p_no, 1)
                    CCF = L_CF(p_no, 1)
                    COL_SET(wl_cnt, CCL, CCF)
                    NM_SETR(wl_cnt, zok, L_Z(p_no, 1))
                    wl_cnt = wl_cnt + 1
                End If
            Next p_cnt

        End If
    End Sub

    Public Sub RONRI_DISP_SET()
        Dim zkn, p_cnt, P_W As Short
        Dim PRV_NO As Short
        Dim p1 As String
        P_W = PNO_MAX - 1
        ' Clears the tables for P numbers 1 to 33. The inner bound is read once from the previous
        ' count in column 0, so zeroing that column first does not shorten the loop.
        For p_cnt = 1 To 33
            LON_NO(p_cnt) = ""
            For zkn = 0 To P_L(p_cnt, 0)
                P_L(p_cnt, zkn) = 0
                L_Z(p_cnt, zkn) = 0
                L_CL(p_cnt, zkn) = 0
                L_CF(p_cnt, zkn) = 0
            Next
        Next

        p1 = ""
        ' Groups consecutive Pcnv rows with the same P number, so SORT_DT must run first. Rows
        ' (P2,L5) and (P2,L7) give LON_NO(2)=" 5:7", P_L(2,0)=2, P_L(2,1)=5 and P_L(2,2)=7.
        For p_cnt = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(0).PNo
            If p1 = "" Then
                p1 = " " & DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO
                PRV_NO = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).PNo
                zkn = 1
                P_L(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO
                L_Z(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_ZOK
                L_CL(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_COL
                L_CF(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).F_COL
            Else
                If PRV_NO = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).PNo Then
                    p1 = p1 & ":" & CStr(DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO)
                    zkn = zkn + 1 '順番を決定
                    P_L(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO
                    L_Z(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_ZOK
                    L_CL(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_COL
                    L_CF(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).F_COL
                Else
                    ' A change of P number stores the finished group's string and its count before
                    ' the new group starts.
                    LON_NO(PRV_NO) = p1
                    P_L(PRV_NO, 0) = zkn
                    p1 = " " & DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO
                    PRV_NO = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).PNo
                    zkn = 1
                    P_L(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).LNO
                    L_Z(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_ZOK
                    L_CL(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).L_COL
                    L_CF(PRV_NO, zkn) = DataSetLibrary.FilePackage.FileLyoutModule.Pcnv(p_cnt).F_COL
                End If
            End If
        Next
        ' The last group never meets a change of P number, so it is stored here after the loop.
        If p1 <> "" And LON_NO(PRV_NO) = "" Then
            '最後の行の設定
            LON_NO(PRV_NO) = p1
            P_L(PRV_NO, 0) = zkn '順番を決定
        End If

    End Sub
End Class
