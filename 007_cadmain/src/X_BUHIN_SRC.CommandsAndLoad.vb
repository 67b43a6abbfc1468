' Shows a parts list, lets the user filter it, preview one part's outline and print the chosen
' parts grouped by size. Load fills the category combos, attaches the column sorter and reads the
' list. The main buttons open either the search panel, which CMD_SRC_ClickEvent applies and
' FINISH_1 closes, or the print panel, which CMD_PRE_ClickEvent handles. While a panel is open the
' list and buttons stay disabled until that handler re-enables them. Printing splits rows into the
' PTN16, PTN24 and PTN36 tables and runs a PrintDocument whose page events call PrintPartsMatrix.
' CMD_B_DISP_Click stores a view window and scale in form fields, which DISP_BHN then passes to
' the display call.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports stdole
Imports Microsoft
Imports Common
Imports Viewer
Imports DataSetLibrary.FilePackage
Partial Friend Class X_BUHIN_SRC
    Inherits Common.HasTfdataGraphics
    '************************** 部品データを全表示する() ***********
    Public Sub DISP_BHN(ByVal ptr As IntPtr)

        ' Fills the parameter record that toDspData turns into display settings. The scale factors
        ' from CMD_B_DISP_Click go in slots 0 to 3 as X, Y, X, Y. The view window bx1..by2 goes in
        ' slots 7 to 10 and again in 11 to 14, and the dot size in 16 and 17. The other slots take
        ' current mode fields or fixed constants.
        WW(0).R(0) = MN_POL_ZXC
        WW(0).R(1) = MN_POL_ZYC
        WW(0).R(2) = MN_POL_ZXC
        WW(0).R(3) = MN_POL_ZYC
        WW(0).R(4) = ACT_SOU_NO
        WW(0).R(5) = haba_sw
        WW(0).R(6) = GBER_IN_SW
        WW(0).R(7) = bx1
        WW(0).R(8) = by1
        WW(0).R(9) = bx2
        WW(0).R(10) = by2
        WW(0).R(11) = bx1
        WW(0).R(12) = by1
        WW(0).R(13) = bx2
        WW(0).R(14) = by2
        WW(0).R(15) = 2
        WW(0).R(16) = MN_DOT_SIZE
        WW(0).R(17) = MN_DOT_SIZE
        WW(0).R(18) = DHatch
        WW(0).R(19) = GMN_MODE '20040326
        WW(0).R(20) = 0
        WW(0).R(21) = 1
        WW(0).R(22) = REF_SIZE
        WW(0).R(23) = REF_TYPE
        WW(0).R(24) = 0
        WW(0).R(25) = 0.5
        WW(0).R(26) = 3
        WW(0).R(27) = 0
        Dim wkDsp As Common.DspData
        Dim wkRecTbl() As Common.RecTbl
        Dim i, bcnt As Integer
        Dim bcol As Short
        ' Disp_Color_Call is called with 0 before drawing and with -1 after it, bracketing the
        ' DisplayBlock call.
        bcol = 0 : Disp_Color_Call(bcol)
        'ただちに表示
        WW(0).toDspData(wkDsp)
        ' RP_TBL is copied element by element into a RecTbl array of the same length; an empty
        ' RP_TBL gives an empty array.
        ReDim wkRecTbl(RP_TBL.GetLength(0) - 1)
        For i = 0 To RP_TBL.GetLength(0) - 1
            RP_TBL(i).toRecTbl(wkRecTbl(i))
        Next
        ' Draws into the handle ptr using the settings and record table built above.
        work_dw.Disp.DisplayBlock(IntPtr.Zero, ptr, wkDsp, wkRecTbl, 0, 0, 1)
        bcol = -1 : Disp_Color_Call(bcol)
    End Sub
    ' 使用部品選定
    Sub SIYOU_BUHIN_GET()
        '***** SET TO PRINT
        Call BUHIN_ICHIRAN_PRINT()
    End Sub

    ''' <summary>
    ''' Loads list rows from TEST.txt in PUT_DIR, reading five comma-delimited fields per record
    ''' through file number 3; only the first four are put into LV1.
    ''' </summary>
    Sub TEST_DATA_READ()
        Dim pcls(4) As String
        Dim pcode, fn As String
        Dim i As Short
        fn = PathUtility.PUT_DIR & "TEST.txt"
        FileSystem.FileOpen(3, fn, OpenMode.Input)
        ' The Try starts after FileOpen, so the Finally closes file 3 on any read or list error,
        ' but not when opening itself fails.
        Try
        Do While Not EOF(3)
            Input(3, pcls(0)) ' にかく
            Input(3, pcls(1)) ' 部品コード
            Input(3, pcls(2)) ' 部品名称
            Input(3, pcls(3)) ' 発注日
            Input(3, pcls(4)) ' 納期
            pcls(1) = Trim(pcls(1))
            ' Right-aligns the code in six characters, e.g. "12" becomes four spaces followed by
            ' "12".
            pcls(1) = Space(6 - Len(pcls(1))) & pcls(1)

            ITEMX = LV1.Items.Add(pcls(0))
            ' A new item has only its main text as sub-item 0, so on a fresh item columns 1 to 3
            ' are inserted; existing sub-items would be overwritten instead.
            For i = 1 To 3
                If ITEMX.SubItems.Count > i Then
                    ITEMX.SubItems(i).Text = pcls(i)
                Else
                    ITEMX.SubItems.Insert(i, New ListViewItem.ListViewSubItem(Nothing, pcls(i)))
                End If
            Next
        Loop
        Finally
            FileSystem.FileClose(3)
        End Try
        ' Leaves ITEMX on the first row after loading.
        ITEMX = LV1.Items.Item(0)
    End Sub

    Sub WORD_PAD_EXE()
        Dim WORD_PAD_DATA As String
        If action_no = 1 Or action_no = 4 Then
            WORD_PAD_DATA = PathUtility.PUT_DIR & UpgradeUtility.ResourcesGetString(1119)
        Else
            WORD_PAD_DATA = PathUtility.PUT_DIR & UpgradeUtility.ResourcesGetString(1104)
        End If
        ShellUtility.Wpad(WORD_PAD_DATA)
    End Sub

    ''' <summary>
    ''' Flips between the two sides of part RT: side 1 when the caption was resource 5809, otherwise
    ''' side 0. The choice is recorded in B_HYOURI_SW, and the view window and scale that DISP_BHN
    ''' passes on are rebuilt.
    ''' </summary>
    Private Sub CMD_B_DISP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_B_DISP.Click
        Dim TX As Single
        Dim sw As Short
        Dim tbx1 As Single
        Dim tby1 As Single
        Dim tbx2 As Single
        Dim tby2 As Single
        Dim ddx, ddy As Single
        If CMD_B_DISP.Text = UpgradeUtility.ResourcesGetString(5809) Then
            CMD_B_DISP.Text = UpgradeUtility.ResourcesGetString(5774)
            B_HYOURI_SW = 1
            sw = 1
        Else
            CMD_B_DISP.Text = UpgradeUtility.ResourcesGetString(5809)
            sw = 0
            B_HYOURI_SW = 0
        End If
        bx1 = BF_IX(RT).x1(sw)
        by1 = BF_IX(RT).y1(sw)
        bx2 = BF_IX(RT).x2(sw)
        by2 = BF_IX(RT).y2(sw)
        ' Enlarges the part's box by 1.3 about its centre, with tbx2 and tby2 as the new width and
        ' height and tbx1 and tby1 as the centre. E.g. a box 0..100 by 0..50 gives width 130,
        ' height 65 and centre (50,25), so X runs -15..115 and Y runs -7.5..57.5.
        tby2 = (by2 - by1) * 1.3
        tbx2 = (bx2 - bx1) * 1.3
        tbx1 = (bx1 + bx2) / 2
        tby1 = (by1 + by2) / 2
        bx1 = tbx1 - tbx2 / 2
        bx2 = tbx1 + tbx2 / 2
        by1 = tby1 - tby2 / 2
        by2 = tby1 + tby2 / 2
        ' Keeping the centre, the box is made to match p1's width:height in twips. A box taller
        ' than the fixed ratio gets a wider X range; otherwise it gets a taller Y range.
        ' Continuing with p1 at 6000 by 4500 twips: 65/130 = 0.5 is under the ratio, so height
        ' becomes 130*4500/6000 = 97.5 and Y runs -23.75..73.75.
        If tby2 / tbx2 > 0.7419354838709677 Then
            tbx2 = (tby2 * VB6.PixelsToTwipsX(p1.Width) / VB6.PixelsToTwipsY(p1.Height))
            bx1 = tbx1 - tbx2 / 2
            bx2 = tbx1 + tbx2 / 2
        Else
            tby2 = (tbx2 * VB6.PixelsToTwipsY(p1.Height) / VB6.PixelsToTwipsX(p1.Width))
            by1 = tby1 - tby2 / 2
            by2 = tby1 + tby2 / 2
        End If
        ' Dot size is world units per picture unit, where a picture unit is twips divided by
        ' p_twip. The Z factors map the world range onto picture units 0..N-1, hence the minus
        ' one. With 6000 twips, p_twip 15 and width 130: N is 400, dot size 0.325, X factor
        ' 399/130.
        MN_DOT_SIZE = (bx2 - bx1) / (VB6.PixelsToTwipsX(p1.Width) / p_twip)
        MN_POL_ZXC = (VB6.PixelsToTwipsX(p1.Width) * 1 / p_twip - 1) / (bx2 - bx1)
        MN_POL_ZYC = (VB6.PixelsToTwipsY(p1.Height) * 1 / p_twip - 1) / (by2 - by1)
        ' BUHIN_DATA_SET runs after the new window and scale are stored, and the refresh redraws
        ' p1 with them. RP_TBL_CNT is then set to -1, the same value the form sets on closing.
        Call BUHIN_DATA_SET()
        p1.Refresh()
        RP_TBL_CNT = -1
    End Sub

    ''' <summary>
    ''' Dispatches the five main buttons: 0 opens the search panel, 1 and 3 run the list print and
    ''' CSV output, 2 closes the form, and 4 opens the print-options panel.
    ''' </summary>
    Private Sub CMD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_0.Click, _CMD_1.Click, _CMD_2.Click, _CMD_3.Click, _CMD_4.Click
        Dim Index As Short

        '*************** ｼﾖｳ ﾌﾟﾘﾝﾄ ｽﾙ ﾌﾞﾋﾝ ｦ ｴﾗﾍﾞ **************
        If _CMD_0.Equals(eventSender) Then
            Index = 0
        ElseIf _CMD_1.Equals(eventSender) Then
            Index = 1
        ElseIf _CMD_2.Equals(eventSender) Then
            Index = 2
        ElseIf _CMD_3.Equals(eventSender) Then
            Index = 3
        ElseIf _CMD_4.Equals(eventSender) Then
            Index = 4
        End If
        Dim I As Short

        If Index = 0 Then '***  ｷﾝｸﾞ
            ' Opening the search panel disables the first three buttons, the list and the side
            ' toggle; FINISH_1 re-enables them when the search ends or is cancelled.
            FRM1.Visible = True

            For I = 0 To 2
                CMD(I).Enabled = False
            Next I
            LV1.Enabled = False
            Frame1.Visible = False
            CMD_B_DISP.Enabled = False

            For I = 0 To 1
                ' The filter boxes are blanked and recoloured; blank text trims to empty, which
                ' the search treats as no condition.
                ZH(I).Text = "  " : ZH(I).BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
            Next I

            For I = 0 To 1
                COMB(I).Text = "   " : COMB(I).BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
            Next I

            FR4(0).Visible = False

            ' COMB_SelectedIndexChanged enables the search button again once a non-blank entry is
            ' chosen.
            CMD_SRC(0).Enabled = False
        ElseIf Index = 1 Then '*** ｻｲﾕｳ ﾌﾞﾋﾝ
            SIYOU_BUHIN_GET()

        ElseIf Index = 2 Then '*** ｼｭｳﾘｮｳ
            Me.Close()
        ElseIf Index = 3 Then '***　CSV
            PartsList_CSV()
        ElseIf Index = 4 Then
            ' Printing needs at least one row, so an empty list only shows a message.
            If LV1.Items.Count = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(6176), , UpgradeUtility.ResourcesGetString(1562))
                Exit Sub
            End If

            ' The panel position is given in twips and converted to pixels. The list and all five
            ' buttons stay disabled until CMD_PRE_ClickEvent closes the panel.
            Fr1.Left = VB6.TwipsToPixelsX(1320)
            Fr1.Top = VB6.TwipsToPixelsY(2360)
            Fr1.Visible = True
            LV1.Enabled = False

            For I = 0 To 4
                CMD(I).Enabled = False
            Next I

            Me.Label14.Text = UpgradeUtility.ResourcesGetString(7862) & ":" & Printer.DeviceName()
        End If
    End Sub

    ''' <summary>
    ''' Handles the print panel: 0 picks a printer and keeps the panel open, 1 prints, and 2 only
    ''' closes the panel. Both 1 and 2 end in the shared code that hides Fr1 and re-enables the list
    ''' and buttons.
    ''' </summary>
    Private Sub CMD_PRE_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_PRE_0.Click, _CMD_PRE_1.Click, _CMD_PRE_2.Click
        Dim getx1 As Single
        Dim gety1 As Single
        Dim KI_TX As Single
        Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_PRE)
        Dim I As Short
        Dim j As Short
        Dim TBL_Idx As Short
        Dim TBL_CNT As Integer
        Dim errw, LV1_slct As Short
        Dim PrintDialog1 As System.Windows.Forms.PrintDialog
        Dim PrintPaperSizes(-1) As Printing.PaperSize
        Dim NO As Integer
        Dim BHN_NAME As String
        Dim TX As Single
        Dim ss As Single
        Dim alp As Short
        ' Any error shows a message, and Resume Next continues with the following statement, so
        ' one failing row or step does not end the run.
        On Error GoTo ERR_HENDLE

        '***** PRINT OR FINISH  *****
        If Index = 0 Then
            PrintDialog1 = New System.Windows.Forms.PrintDialog
            PrintDialog1.PrinterSettings = Printer.PrinterSettings
            ' Whether the dialog is cancelled or accepted, the handler returns with the panel
            ' still open.
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Label14.Text = UpgradeUtility.ResourcesGetString(7862) & ":" & Printer.DeviceName()
            Exit Sub
            '***********************************

        ElseIf Index = 1 Then
            ' Looks up the chosen paper kind, A4 or A3, among the printer's sizes; if the printer
            ' lacks it, a message is shown and the panel stays open.
            Printer.SetPaperCollection(PrintPaperSizes)
            ' A4横
            Dim PaperLen As String = IIf(OptA4A3(0).Checked, "A4", "A3")
            Dim PaperKind As Printing.PaperKind = IIf(OptA4A3(0).Checked, Printing.PaperKind.A4, Printing.PaperKind.A3)
            Dim PaperSize As Printing.PaperSize
            Dim find As Boolean = False
            For Each PaperSize In PrintPaperSizes
                If (PaperSize.Kind = PaperKind) Then
                    Printer.PaperSize = PaperSize
                    find = True
                    Exit For
                End If
            Next
            If find = False Then
                MsgBox(PaperLen & UpgradeUtility.ResourcesGetString(7864), , UpgradeUtility.ResourcesGetString(1562))
                Exit Sub
            End If
30:
            ' Orientation 2 is replaced by 1; other values are left unchanged.
            If Printer.Orientation = 2 Then
                Printer.Orientation = 1
            End If

            ' Element 0 of each group table holds the entry count in TBL_No, and entries occupy
            ' 1..count. Each ReDim Preserve grows the table by one.
            ReDim PTN16(0)
            PTN16(0).TBL_No = 0
            ReDim PTN24(0)
            PTN24(0).TBL_No = 0
            ReDim PTN36(0)
            PTN36(0).TBL_No = 0

            '***** アクティブテーブル読込み
            If Opt6(0).Checked = True Then
                alp = 0
            Else
                alp = 1
            End If
            '**********************************
            '   ｲﾁﾗﾝ ﾃﾞｰﾀ ﾖﾐｺﾐ（処理対象の列）
            '**********************************
            TBL_CNT = LV1.Items.Count
            ' If any row is selected, only selected rows are printed; otherwise every row is.
            ' Pr_Cnt counts the rows taken.
            LV1_slct = 0
            For j = 0 To TBL_CNT - 1
                If LV1.Items.Item(j).Selected = True Then
                    LV1_slct = 1
                    Exit For
                End If
            Next j
            Pr_Cnt = 0
            For j = 0 To TBL_CNT - 1
                If LV1_slct = 1 Then
                    If LV1.Items.Item(j).Selected = False Then GoTo TO_NXT
                End If

                Pr_Cnt = Pr_Cnt + 1
                BHN_NAME = LV1.Items.Item(j).Text
                ' Sub-item 5 holds the row's index into BF_IX.
                NO = CInt(LV1.Items.Item(j).SubItems(5).Text)
                '****** ビックサイズブテイスキボウカクニン
                If OptWaku(1).Checked = True Then
                    GoTo SML_HINSYU
                ElseIf OptWaku(2).Checked = True Then
                    GoTo BIG_HINSYU
                ElseIf TBL_CNT < 9 Then
                    GoTo SML_HINSYU
                End If

                ' Width under 16 with height under cTop falls through the empty branch into the 36
                ' table. A part at least twice as wide as tall goes to the 16 table, and the rest
                ' to the 24 table. E.g. 40 by 15 goes to the 16 table since 30 <= 40, while 30 by
                ' 20 goes to the 24 table.
                KI_TX = BF_IX(NO).x2(alp) - BF_IX(NO).x1(alp)
                ss = BF_IX(NO).y2(alp) - BF_IX(NO).y1(alp)
                If KI_TX < 16 And ss < cTop Then
                ElseIf ss * 2 <= KI_TX Then
                    PTN16(0).TBL_No = PTN16(0).TBL_No + 1
                    TBL_Idx = PTN16(0).TBL_No
                    ReDim Preserve PTN16(TBL_Idx)
                    PTN16(TBL_Idx).Bname = BHN_NAME
                    PTN16(TBL_Idx).TBL_No = NO
                    PTN16(TBL_Idx).SYUBT = BF_IX(NO).BTYP
                    GoTo TO_NXT
                Else
                    GoTo SML_HINSYU
                End If
BIG_HINSYU:
                PTN36(0).TBL_No = PTN36(0).TBL_No + 1
                TBL_Idx = PTN36(0).TBL_No
                ReDim Preserve PTN36(TBL_Idx)
                PTN36(TBL_Idx).Bname = BHN_NAME
                PTN36(TBL_Idx).TBL_No = NO
                PTN36(TBL_Idx).SYUBT = BF_IX(NO).BTYP
                GoTo TO_NXT

SML_HINSYU:
                PTN24(0).TBL_No = PTN24(0).TBL_No + 1
                TBL_Idx = PTN24(0).TBL_No
                ReDim Preserve PTN24(TBL_Idx)
                PTN24(TBL_Idx).Bname = BHN_NAME
                PTN24(TBL_Idx).TBL_No = NO
                PTN24(TBL_Idx).SYUBT = BF_IX(NO).BTYP
' Rows skipped by the selection test, and rows already placed in a table, jump here.
TO_NXT:
            Next j
            '**************************************
            '     ヒンジュン ニ ソウチ
            '**************************************
            If PTN16(0).TBL_No > 1 Then srt16()
            If PTN24(0).TBL_No > 1 Then srt24()
            If PTN36(0).TBL_No > 1 Then srt36()

            ' A new PrintDocument is built for each run, so handlers are never attached twice.
            ' Print raises BeginPrint once and then PrintPage for each page.
            Dim pd As New Printing.PrintDocument
            pd.PrinterSettings = Printer.PrinterSettings
            '印刷開始イベントハンドラの追加
            AddHandler pd.BeginPrint, AddressOf PrintBegin
            ' PrintページイベントハンドラーにPrintPageイベントハンドラーを追加
            AddHandler pd.PrintPage, AddressOf PrintPage
            ' 印刷イベントの開始
            pd.Print()
        End If

        ' Reached after printing, and directly for button 2.
        Fr1.Visible = False
        LV1.Enabled = True

        For I = 0 To 4
            CMD(I).Enabled = True
        Next I
        Exit Sub ''*************************************************
ERR_HENDLE:
        If Erl() = 10 Then Resume Next
        MsgBox(ErrorToString(), , "CMD_PRE ERROR")
        Resume Next
    End Sub
    ''' <summary>
    ''' Resets Page to 0 and N1, N2, N3 to 1 at the start of each print job, so a new run does not
    ''' continue from values left by the previous one.
    ''' </summary>
    Private Sub PrintBegin(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Page = 0
        N1 = 1
        N2 = 1
        N3 = 1
    End Sub
    ''' <summary>
    ''' Printer.PageEvent is set before PrintPartsMatrix runs, so it holds the current page's
    ''' arguments during that call.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Printer.PageEvent = e

        PrintPartsMatrix()
    End Sub


    ''' <summary>
    ''' Closes the search panel and re-enables the controls disabled when it opened, also setting
    ''' Frame1 enabled.
    ''' </summary>
    Private Sub FINISH_1()
        Dim I As Short
        FRM1.Visible = False

        For I = 0 To 2
            CMD(I).Enabled = True
        Next I
        LV1.Enabled = True
        CMD_B_DISP.Enabled = True
        Frame1.Enabled = True
    End Sub
    ''' <summary>
    ''' Button 1 cancels the search. Button 0 selects every row that passes all four filters and
    ''' leaves already selected rows selected, so repeated searches add to the selection.
    ''' </summary>
    Private Sub CMD_SRC_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_SRC_0.Click, _CMD_SRC_1.Click
        Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(Of System.Windows.Forms.Button)(eventSender, CMD_SRC)
        Dim SRC_CMD(5) As String
        Dim WORD(6) As String
        Dim SS As String
        Dim I, j As Short
        Dim TMP_NO As Integer
        Dim hikaku As String
        Dim ok As Short

        If Index = 1 Then
            FINISH_1()
            Exit Sub
        End If

        LV1_Clicked = False
        For I = 0 To 6
            WORD(I) = ""
        Next I


        ' These are the name pattern, the numeric value and the two category choices; an empty one
        ' imposes no condition.
        WORD(0) = Trim(ZH(0).Text)
        WORD(1) = Trim(ZH(1).Text)
        WORD(2) = Trim(COMB(0).Text)
        WORD(3) = Trim(COMB(1).Text)


        For TMP_NO = 0 To LV1.Items.Count - 1
            ' Only rows not yet selected are tested.
            If LV1.Items.Item(TMP_NO).Selected = False Then
                ITEMX = LV1.Items.Item(TMP_NO)
                '************************
                '　LV1(0) ノ ヒカク
                '************************
                If VB.Len(WORD(0)) = 0 Then
                    ok = 1
                Else
                    SS = Trim(ITEMX.Text)
                    ' Without '*' the name must match exactly, and with '*' first the rest must
                    ' end the name, so "*AB" matches "XAB". With '*' later only the text before it
                    ' must start the name, so "AB*CD" matches any name starting "AB".
                    j = InStr(1, WORD(0), "*")

                    If j = 0 Then
                        If WORD(0) <> SS Then
                            ok = 0
                        Else
                            ok = 1
                        End If

                    ElseIf j = 1 Then
                        hikaku = Mid(WORD(0), j + 1, Len(WORD(0)) - j)
                        If VB.Right(SS, VB.Len(hikaku)) = hikaku Then
                            ok = 1
                        Else
                            ok = 0
                        End If
                    Else
                        hikaku = Mid(WORD(0), 1, j - 1)
                        If VB.Left(SS, VB.Len(hikaku)) = hikaku Then
                            ok = 1
                        Else
                            ok = 0
                        End If
                    End If
                End If
                '************************
                '　LV1(1) ノ ヒカク
                '************************
                If ok <> 0 Then
                    If VB.Len(WORD(1)) = 0 Then
                        ok = 1
                    Else
                        j = Val(ITEMX.SubItems.Item(1).Text)

                        For I = 0 To 2
                            If OP(I).Checked = True Then Exit For
                        Next I
                        Select Case I
                            Case 0
                                ' With Option Strict Off the entered text is converted to a number
                                ' for the comparison.
                                If j > WORD(1) Then
                                    ok = 1
                                    GoTo HIK2
                                End If
                            Case 1
                                If j = WORD(1) Then
                                    ok = 1
                                    GoTo HIK2
                                End If
                            Case 2
                                If j < WORD(1) Then
                                    ok = 1
                                    GoTo HIK2
                                End If
                        End Select
                        ok = 0
                    End If
                End If
HIK2:

                '************************
                '　LV1(2) ノ ヒカク
                '************************
                If ok <> 0 Then
                    If VB.Len(WORD(2)) = 0 Then
                        ok = 1
                    Else
                        SS = Trim(ITEMX.SubItems.Item(2).Text)

                        ' Column 2 must equal the first category choice exactly after trimming;
                        ' column 3 is then tested the same way against the second.
                        If WORD(2) <> SS Then
                            ok = 0
                        Else
                            ok = 1
                        End If
                    End If

                    '************************
                    '　LV1(3) ノ ヒカク
                    '************************
                    If ok <> 0 Then
                        If VB.Len(WORD(3)) = 0 Then
                            ok = 1
                        Else
                            SS = Trim(ITEMX.SubItems.Item(3).Text)

                            If WORD(3) <> SS Then
                                ok = 0
                            Else
                                ok = 1
                            End If
                        End If

                        If ok <> 0 Then
                            LV1.Items.Item(TMP_NO).Selected = True
                        End If
                    End If
                End If
            End If
        Next
        ' The caption shows the total row count, not the number of matches.
        Me.Text = UpgradeUtility.ResourcesGetString(3015) & UpgradeUtility.ResourcesGetString(18) & CStr(LV1.Items.Count)
        Call FINISH_1()
        ' LV1_Clicked is False while this search changes selections and True again afterwards.
        ' Timer1 gives the list focus on its next tick.
        LV1_Clicked = True
        Timer1.Enabled = True

    End Sub

    Private Sub COMB_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles COMB.SelectedIndexChanged
        Dim Index As Short = COMB.GetIndex(eventSender)
        Dim SS As String

        SS = Trim(COMB(Index).Text)
        ' A blank entry, such as the spaces placed at load or when the panel opens, is ignored.
        If VB.Len(SS) = 0 Then Exit Sub

        COMB(Index).BackColor = System.Drawing.Color.Yellow
        CMD_SRC(0).Enabled = True
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Hides the frame that holds the picture p1.
        Frame1.Visible = False
    End Sub

    Private Sub X_BUHIN_SRC_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
    End Sub

    Private Sub X_BUHIN_SRC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call X_BUHIN_SRC_InitString()

        SetCharset(Me)

        ' Centres vertically on the primary screen and horizontally on the screen width, offset by
        ' MIRACLE_1.Left.
        Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2 : Me.Left = MIRACLE_1.Left + (My.Computer.Screen.Bounds.Width - Me.Width) / 2 'プロパティ「フォームのスタートアップの位置」を「手動」にする必要あり
        Call InitializeButtons() '2011/06/27

        Dim I As Integer
        Dim SS As String

        '類別テーブル読込み(ITEM(0)) THIS IS DEFAULT
        GET_SYUBETU(B_FILE_NAME, SYU_TBL, 1)

        AddHandler LV1.ColumnClick, New ColumnClickEventHandler(AddressOf LV1_ColumnClick)
        listViewItemSorter = New ListViewItemComparer
        ' One comparison mode per column, in column order, set before BUHIN_DATA_READ fills the
        ' list.
        listViewItemSorter.ColumnModes(New ListViewItemComparer.ComparerMode() {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer, ListViewItemComparer.ComparerMode.String, _
                                                                                ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.DateTime, ListViewItemComparer.ComparerMode.DateTime, ListViewItemComparer.ComparerMode.String, _
                                                                               ListViewItemComparer.ComparerMode.Integer, ListViewItemComparer.ComparerMode.String})

        LV1.ListViewItemSorter = listViewItemSorter

        LV1_Cnt = 0

        BUHIN_DATA_READ()

        ' Non-blank entries among the first 100 of SYU_TBL, as filled by GET_SYUBETU above, become
        ' the first category's choices. SYU_TBL must have at least 100 elements.
        For I = 0 To 99
            SS = Trim(SYU_TBL(I))

            If SS <> "" Then
                COMB(0).Items.Add((SS))
            End If
        Next I
        ' The blank placeholder trims to empty, so neither category filters until the user picks
        ' one.
        COMB(0).Text = "   "
        COMB(1).Items.Add((UpgradeUtility.ResourcesGetString(340)))
        COMB(1).Items.Add((UpgradeUtility.ResourcesGetString(341)))
        COMB(1).Items.Add((UpgradeUtility.ResourcesGetString(253)))
        COMB(1).Items.Add((UpgradeUtility.ResourcesGetString(5905)))
        COMB(1).Text = "    "

        ' Marked shown here and marked hidden again in FormClosed.
        mini_win_ON(21) = ShowStatus.Show
        ADD_CAP = " "

        Select Case action_no
            Case 4 '_BHN_DISP_D
                Label1(0).Text = UpgradeUtility.ResourcesGetString(5784)
                Me.Text = UpgradeUtility.ResourcesGetString(3018) & ADD_CAP & UpgradeUtility.ResourcesGetString(14) & CStr(LV1.Items.Count)
        End Select
        LV1_Clicked = True
        _Opt6_0.Checked = True
        _OptA4A3_0.Checked = True
        _OptWaku_0.Checked = True

        '**************
        p1.Parent = Frame1
        ' p1 is moved into Frame1 and placed behind the frame's other controls.
        p1.SendToBack()

        Me.P1Graphics.CreateGraphics(p1)

        ' p1's size in twips is stored after it has its final parent.
        TwipHeight = VB6.PixelsToTwipsY(p1.Height)
        TwipWidth = VB6.PixelsToTwipsX(p1.Width)
        p1.Visible = True
        Fr1.BringToFront()

    End Sub

    Private Sub X_BUHIN_SRC_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call MENU_LOCK_OFF()
        mini_win_ON(21) = ShowStatus.Hide
        RP_TBL_CNT = -1
    End Sub

    ''' <summary>
    ''' Fires once per enable: the timer turns itself off and then focuses the list.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        LV1.Focus()
    End Sub

    Private Sub ZH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZH.Enter
        Dim Index As Short = ZH.GetIndex(eventSender)
        ' Entering a filter box selects all its text, and entering the name box also resets H_CNT
        ' to 0.
        ZH(Index).SelectionStart = 0
        ZH(Index).SelectionLength = Len(ZH(Index).Text)
        If Index = 0 Then
            H_CNT = 0
        End If


    End Sub

End Class
