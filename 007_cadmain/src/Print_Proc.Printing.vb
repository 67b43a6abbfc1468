' Handles this form's print command and print pages, and fits drawings and hole data onto the
' output page. CMD_PRI_Click checks the paper and the hole marks first. It then either starts a
' PrintDocument whose PrintPage handler dispatches on the mode in wx(10), or, when printer output
' is not selected, calls the plotting routines directly. CalcScale turns the chosen area into a
' print window (SX1..SY2), a scale BAI and PRI_DOT_SIZE, which PutImage, Print_Image, PrintAnazu
' and the footer routines then read. The mode, page counter and Printer object are shared state,
' so a handler can change wx(10) or CurrentPage to steer the next page or stop a loop.
Imports Common
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

#Region "クラス定数宣言"
#End Region
#Region "汎用クラスメンバ変数"
#End Region
#Region "印刷モジュールメンバ変数"

#End Region

#Region "デバイスサイズチェック"

#End Region
    '--------------------------------------------
    '   印刷処理
    '--------------------------------------------
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim mode As Double

        Call CF_WAIT()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' The page's event args go onto the shared Printer object before any drawing routine runs,
        ' so that the routines below draw onto this page.
        Printer.PageEvent = e
        mode = wx(10)
        If mode = 0 Or mode = 1 Then
            Printer.CurrentPage += 1 '毎回ページ移動
            Call PutImage()
        ElseIf mode = 2 Then
            Printer.CurrentPage += 1 '毎回ページ移動
            P_Start = 1
            Call PrintKenzu()
            If wx(23) <> 0 Then
                ' After a mode-2 page, a nonzero wx(23) switches the mode to 10 so that the next
                ' PrintPage call prints the reversed pass; otherwise the mode is restored to 2.
                wx(10) = 10
                Printer.NewPage()
                Printer.CurrentPage += 1 '毎回ページ移動
            Else
                wx(10) = 2
            End If
        ElseIf mode = 3 Then
            Printer.CurrentPage += 1 '毎回ページ移動
            Call PrintExplode()
        ElseIf mode = 8 Or mode = 9 Then
            Call PrintAnazu()
        ElseIf mode = 10 Then '反転印刷 ###007
            ' Reverse printing runs only when bit &H40 of PayViewer is set and the PCK box is
            ' checked with a nonzero first colour entry.
            If PayViewer And &H40S Then
                If (PcolTbl(0).col > 0) And PCK.Checked Then
                    Dim KOmd As Integer
                    KOmd = &H10E
                    ' The second test runs after the first, so when Play(1) has KASI 0 the code
                    ' &H10F wins even if Play(0) also has KASI 0.
                    If AS_TF_IX(Play(0)).KASI = 0 Then KOmd = &H10E
                    If AS_TF_IX(Play(1)).KASI = 0 Then KOmd = &H10F
                    Printer.BAI = 1
                    Call Print_Parts_MK2(KOmd, Mount_Men(1))
                    If wx(23) <> 0 Then
                        Printer.NewPage()
                        wx(10) = 10
                    Else
                        wx(10) = 2
                        If chkLayout.Checked = False Then
                            ' The shared CurrentLayer is the loop variable, so this advances it to
                            ' the next layer whose WOS entry is 1 and leaves it there for the next
                            ' page. If no such layer exists it ends past ZumenCnt and no new page
                            ' is requested.
                            For CurrentLayer = CurrentLayer + 1 To ZumenCnt
                                If WOS(CurrentLayer) = 1 Then
                                    Printer.NewPage()
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                Printer.Dispose()
            End If
        End If
        Printer.Dispose() '###016
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        ' Every call to the page handler, whatever the mode, ends with this task-state call and
        ' the default cursor.
        Call CF_TASK_SET(2, USER_NO, 1)
    End Sub
    Private Sub CMD_PRI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_PRI.Click
        ' Both checks show their own message, so the click simply ends when either fails.
        If Not ValidPaperSize() Then Exit Sub
        If HasDuplicateMarks() Then Exit Sub
        EndFlg = 0
        DataSetLibrary.DataSet.Instance.FileManager.Active = DataSetLibrary.DataSet.Instance.FileManager.Active
        Try
            ' A PrintDocument is used when printer output is chosen or the first output target is
            ' selected, and each page is then produced by PrintPage. Otherwise the routines below
            ' write their output themselves.
            If OutPrinter Or PutTarget.SelectedIndex = 0 Then
                Using pDtPrint As New System.Drawing.Printing.PrintDocument
                    pDtPrint.PrinterSettings = Printer.PrinterSettings
                    AddHandler pDtPrint.BeginPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf PrintBegin)
                    AddHandler pDtPrint.PrintPage, New System.Drawing.Printing.PrintPageEventHandler(AddressOf PrintPage)
                    pDtPrint.Print()
                End Using
            Else
                Select Case wx(10)
                    Case 2 : Call PrintKenzu()
                    Case 8, 9
                        Printer.CurrentPage = 0
                        hpname = ""
                        ' PrintAnazu advances CurrentPage or sets it to -1 when no holes are
                        ' marked, so this loop ends after the last HoleThr entry or on that error.
                        Do While Printer.CurrentPage < HoleThr(0, 0) And Printer.CurrentPage >= 0
                            Call PrintAnazu()
                        Loop
                End Select
            End If
        Catch ex As System.Exception
            ' Other exceptions are shown and leave the form open.
            If Err.Number = 482 Then
                ' Error number 482 gets a resource message, and the code then carries on to the
                ' closing logic below. Any other error returns early.
                Call MsgboxS(ResourcesGetString(2415), 0, ResourcesGetString(2417))
            Else
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                MsgBox(ex.Message)
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
        ' In mode 2 a nonzero EndFlg ends the click quietly. Otherwise mode 2 reports completion
        ' and keeps the form open, and every other mode closes it.
        If (wx(10) = 2) And EndFlg Then
            Exit Sub
        End If
        Select Case wx(10)
            Case 2 : MsgBox(ResourcesGetString(6077) & ResourcesGetString(3569), , ResourcesGetString(6077))
            Case Else : Me.Close()
        End Select
    End Sub

    Private Function ValidPaperSize() As Boolean
        ' Only the RawKind of SelectPaper is checked, so any custom paper size is refused with a
        ' message.
        If SelectPaper.RawKind = Printing.PaperKind.Custom Then
            MsgBox(ResourcesGetString(5228))
            Return False
        End If
        Return True
    End Function

    Private Function HasDuplicateMarks() As Boolean
        Dim i As Short
        Dim j As Short
        Dim k As Short

        ' The duplicate checks apply only to mode 8. With MARK_SW 0 there are two passes: the
        ' first fails on a flagged entry that has no mark code, and the second looks for two
        ' flagged entries sharing the same code and ft pair.
        If wx(10) = 8 And MARK_SW = 0 Then
            For i = 1 To HoleSetTbl(0).DCD
                For j = 1 To HoleThr(0, 0)
                    ' The search stops at the first selected HoleThr row (column 2 > 0) whose two
                    ' values equal the entry's ft pair. If none matches, j ends one past
                    ' HoleThr(0, 0), which the next test treats as "not in use".
                    If (HoleThr(2, j) > 0) And (HoleThr(0, j) = HoleSetTbl(i).ft(0)) And (HoleThr(1, j) = HoleSetTbl(i).ft(1)) Then
                        Exit For
                    End If
                Next
                If j <= HoleThr(0, 0) Then
                    If (HoleSetTbl(i).flg <> 0) And (DCD_to_BP(i) = 0.0) Then
                        Call MsgBox(ResourcesGetString(7314), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Return True
                    End If
                End If
            Next
            For i = 1 To HoleSetTbl(0).DCD - 1
                For j = 1 To HoleThr(0, 0)
                    If (HoleThr(2, j) > 0) And (HoleThr(0, j) = HoleSetTbl(i).ft(0)) And (HoleThr(1, j) = HoleSetTbl(i).ft(1)) Then
                        Exit For
                    End If
                Next
                If j <= HoleThr(0, 0) Then
                    If ((HoleSetTbl(i).flg <> 0) And (DCD_to_BP(i) <> 0)) Then
                        ' Only later entries are compared, so each pair is checked once, e.g.
                        ' entries 2 and 5 when both have code 3 and the same ft values.
                        For k = i + 1 To HoleSetTbl(0).DCD
                            If (HoleSetTbl(k).flg <> 0) And (DCD_to_BP(i) = DCD_to_BP(k)) And (HoleSetTbl(i).ft(0) = HoleSetTbl(k).ft(0)) And (HoleSetTbl(i).ft(1) = HoleSetTbl(k).ft(1)) Then
                                If MsgBox(ResourcesGetString(7312), MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.No Then
                                    Return True
                                End If
                                ' Answering Yes returns the default False and skips every further
                                ' check, so only the first duplicate found is ever asked about.
                                Exit Function
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' With MARK_SW 1, more than 52 hole-set entries is refused.
        If wx(10) = 8 And MARK_SW = 1 Then
            If HoleSetTbl(0).DCD > 52 Then
                Call MsgBox(ResourcesGetString(7313), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Return True
            End If
        End If
        Return False
    End Function
    '-----------------------------------------------------
    '   スケール計算
    '-----------------------------------------------------
    Private Sub CalcScale(ByRef BAI As Single, ByRef ofx As Single, ByRef ofy As Single, Optional ByRef phs As Boolean = True)
        Dim w, h, offX, tmp As Single
        Dim x1, y1, x2, y2 As Single
        Dim hh, ww As Single
        Dim w1, h1 As Single
        Dim slp, mwp As Single
        Dim XB1, YB1 As Single
        Dim bai1, bai2, twp As Single

        'プリンタサイズ取得（単位:pixel）
        If wx(10) <> 2 And wx(10) <> 8 And wx(10) <> 9 Or (wx(10) = 8 Or wx(10) = 9) And chkHPGL.Checked = False Or wx(10) = 2 And PutTarget.SelectedIndex = 0 Then
            SelectPaper = Printer.PaperSize
            LMgn = Printer.GetDeviceCapsP(112) '0
            TMgn = Printer.GetDeviceCapsP(113) '0
            w = Printer.GetDeviceCapsP(HORZRES)
            h = Printer.GetDeviceCapsP(VERTRES)
        Else
            LMgn = 0.1481
            TMgn = 0
            If box(2).SelectedIndex = 0 Then
                w = SelectPaper.Width
                h = SelectPaper.Height
            Else
                w = SelectPaper.Height
                h = SelectPaper.Width
            End If
        End If

        '描画域取得
        If wx(10) = 1 Then
            ' Mode 1 prints the zx/zy area, modes 0 and 2 with chkCDis print the current display
            ' area MX/MY, and everything else prints the rectangle from Sel_XY.
            x1 = zx1
            y1 = zy1
            x2 = zx2
            y2 = zy2
        ElseIf (wx(10) = 0 Or wx(10) = 2) And chkCDis.Checked Then
            x1 = MX1
            y1 = MY1
            x2 = MX2
            y2 = MY2
        Else
            Sel_XY.GetRect(x1, y1, x2, y2)
        End If
        '比率計算
        twp = BAI
        ' A BAI of 0 on entry asks for an automatic fit. Any other value is used as a fixed scale
        ' with the window anchored at the area's corner.
        If twp = 0 Then
            ww = x2 - x1
            hh = y2 - y1
            ' Hole drawings (modes 8 and 9) are fitted as if 1.3 times wider, which leaves room to
            ' the right of the holes.
            If wx(10) = 8 Or wx(10) = 9 Then
                w1 = ww * 1.3
            Else
                w1 = ww
            End If
            ' Without a device size, a fixed 289 by 203 page is assumed so the ratios below never
            ' divide by zero.
            If w = 0 Or h = 0 Then
                w = 289 '####008
                h = 203 '####008
            End If
            ' The limiting side gets 5% padding at each end, and the other side is sized from the
            ' page ratio around the area's centre. Example: a 100 x 50 area on a 200 x 100 page
            ' takes the Else branch and gives SX from x1-5 to x1+105 (110 wide), SY as the centre
            ' ±27.5, and BAI = 200/110 ≈ 1.82.
            If (hh / ww) > (h / w) Then
                slp = hh * 0.05
                SY1 = y1 - slp
                SY2 = y2 + slp
                slp = (w / h) * (SY2 - SY1) / 2
                mwp = (x2 + x1) / 2 '中心
                SX1 = mwp - slp
                SX2 = mwp + slp
            Else
                slp = ww * 0.05
                SX1 = x1 - slp
                SX2 = x1 + w1 + slp
                slp = (h / w) * (SX2 - SX1) / 2
                mwp = (y2 + y1) / 2 '中心
                SY1 = mwp - slp
                SY2 = mwp + slp
            End If

            BAI = w / (SX2 - SX1)
            If wx(10) <> 8 And wx(10) <> 9 Then
                BAI = w / (SX2 - SX1)
            Else
                ' For hole modes, width or height is shrunk by fixed amounts depending on the
                ' cmbHTbl choice, the smaller of the two axis scales is taken so both fit, and the
                ' window is rebuilt from that scale.
                tmp = 2.822223
                bai1 = tmp * 15
                bai2 = (tmp * (PX(0) * 2 + 5))
                XB1 = w / (SX2 - SX1)
                YB1 = h / (SY2 - SY1)
                Select Case cmbHTbl.SelectedIndex
                    Case 0, 1
                        XB1 = (w - bai1) / (SX2 - SX1)
                    Case 4, 5
                        YB1 = (h - bai2) / (SY2 - SY1)
                    Case Else
                End Select
                If XB1 < YB1 Then
                    BAI = XB1
                Else
                    BAI = YB1
                End If
                w1 = w / BAI
                h1 = h / BAI
                offX = 5 / BAI
                SX1 = x1 - offX
                SY1 = y1 - offX
                SX2 = SX1 + w1
                SY2 = SY1 + h1
            End If
        Else
            '倍率指定の場合
            w1 = w / BAI
            ' With a fixed scale, the window is exactly one page in drawing units and starts 5/BAI
            ' below and left of the area.
            h1 = h / BAI
            offX = 5 / BAI
            SX1 = x1 - offX
            SY1 = y1 - offX
            SX2 = SX1 + w1
            SY2 = SY1 + h1
        End If

        ' Mode 2 offsets arrive in page units and are divided by BAI. Modes 8 and 9 also add a
        ' fixed shift. Other modes use the offsets unchanged.
        Select Case wx(10)
            Case 2
                ofx = ofx / BAI
                ofy = ofy / BAI
            Case 8, 9
                tmp = (2.822223) '6.6679986 *0.96 /2
                ofx = (tmp) * 16 + ofx / BAI
                ofy = (tmp) * 4 + ofy / BAI
        End Select
        ' Offsets shift the whole window, so positive values move the drawing right and up on the
        ' page.
        SX1 = SX1 - ofx
        SX2 = SX2 - ofx
        SY1 = SY1 - ofy
        SY2 = SY2 - ofy
        If phs <> False Then
            ' PRI_DOT_SIZE is drawing units per twip across the page. Passing phs as False leaves
            ' its previous value in place.
            PRI_DOT_SIZE = (SX2 - SX1) / (w * Printer.TwipsPerPixelX)
        End If
        Printer.BAI = BAI
        ' After an automatic fit, the ByRef offsets return how far the fitted window sits from the
        ' fixed-scale anchor x1 - 5/BAI, in drawing units.
        If twp = 0 Then
            offX = 5 / BAI
            ofx = (x1 - offX) - SX1
            ofy = (y1 - offX) - SY1
        End If
    End Sub
#Region "線幅設定ファイル"
    Public Sub PenRead(ByRef FileName As String)
        Dim FileInf As New IO.FileInfo(FileName)
        ' A missing file leaves the pen widths unchanged.
        If FileInf.Exists Then
            Using SR As New IO.StreamReader(FileInf.FullName)
            Dim w As Short
            Dim i As Integer
            Dim j As Integer
            i = 1
            While Not SR.EndOfStream
                ' Line n of the file holds the width for layer n. A line that is not a number
                ' makes CShort throw.
                w = CShort(SR.ReadLine()) '線幅
                ' A width of 0 is stored as 1.
                If w = 0 Then
                    w = 1 '####057
                End If
                ' Only the first pen whose PenLayer equals the line number receives the width.
                For j = 1 To pen(0)
                    If PenLayer(j) = i Then
                        pen(j) = w
                        Exit For
                    End If
                Next
                i = i + 1
            End While
            End Using
        End If
    End Sub
#End Region
    Private Sub PutImage()
        Dim OFXY(1) As Single
        Dim bb As Single

        ' B = 0 makes CalcScale fit the chosen area to the page, and the resulting scale is
        ' written back to B.
        B = 0   '倍率
        OFXY(0) = 0 : OFXY(1) = 0
        bb = B
        Call CalcScale(bb, OFXY(0), OFXY(1))
        B = bb
        ' The fitted window is copied to Px1..Py2 for other code that reads the print area.
        Px1 = SX1
        Py1 = SY1
        Px2 = SX2
        Py2 = SY2
        Call Print_Image(ACT_SOU_NO)
        ' The footer text depends on whether mode 0 or mode 1 is printing.
        If chkComment.Checked Then
            If wx(10) = 0 Then
                StringPrint(ResourcesGetString(263), B, 0)
            Else
                StringPrint(ResourcesGetString(310), B, 0)
            End If
        End If
    End Sub
    '-----------------------------------------------------
    '   現在表示レイヤーの抽出
    '-----------------------------------------------------
    Private Sub Print_Image(ByRef lay As Short)
        Dim tcol(255) As Integer
        Dim tfcol(255) As Integer
        Dim CppData As DspAll
        Dim xscale, yscale, dotSize, dotSizeY As Single
        Dim ox, oy, ix, iy, ow, oh As Double
        Dim i As Integer

        'カラーテーブル一時退避
        For i = 1 To 255
            ' Colour entries 1 to 255 are saved because the board table is changed for printing,
            ' and it is restored at the end.
            tcol(i) = TF_IX(i).L_COL
            tfcol(i) = TF_IX(i).F_COL
        Next
        ' The first box(0) option other than the default sets every colour to 0. Otherwise only
        ' entries equal to 16777215 (&HFFFFFF, white) become 0, so white items still show on white
        ' paper.
        If box(0).SelectedIndex = 1 Then
            For i = 1 To 255
                DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetL_COL(i, 0)
                DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetF_COL(i, 0)
            Next
        Else
            For i = 1 To 255
                If TF_IX(i).L_COL = 16777215 Then DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetL_COL(i, 0)
                If TF_IX(i).F_COL = 16777215 Then DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetF_COL(i, 0)
            Next
        End If

        dotSize = Printer.TwipsPerPixelX
        dotSizeY = Printer.TwipsPerPixelY
        ' Scale is device pixels times twips per pixel divided by the window size, i.e. twips per
        ' drawing unit on each axis.
        xscale = Printer.GetDeviceCapsP(HORZRES) * dotSize / (SX2 - SX1)
        yscale = Printer.GetDeviceCapsP(VERTRES) * dotSizeY / (SY2 - SY1)
        '外部 DLL ﾊﾟﾗﾒｰﾀの設定
        CppData.XC = xscale
        CppData.YC = yscale
        CppData.xcz = -1
        CppData.ycz = -1
        CppData.act_layer = lay
        CppData.disp_width = haba_sw
        CppData.gerber_in = GBER_IN_SW
        CppData.xmin = SX1
        CppData.ymin = SY1
        CppData.xmax = SX2
        CppData.ymax = SY2
        CppData.zx1 = -1
        CppData.zy1 = -1
        CppData.zx2 = -1
        CppData.zy2 = -1
        CppData.disp_sw = 1
        CppData.dot1 = PRI_DOT_SIZE
        CppData.dot1_zm = 1
        CppData.disp_hatch = SYS_PARA(2)
        ' A hatch setting of -1 is passed as -2, and -1 is then used only when HatSW is off.
        If CppData.disp_hatch = -1 Then
            CppData.disp_hatch = -2
        End If

        If HatSW = False Then
            CppData.disp_hatch = -1
        End If

        CppData.draw_mode = 13
        CppData.disp_ref = REF_SIZE
        CppData.REF_SW = REF_TYPE
        CppData.dev_type = 1

        If CppData.dev_type = 1 Then
            ' Each Hdc() call is paired with ReleaseHdc() before the next drawing call starts.
            Call DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(Printer.Hdc(), 0, CppData)
            Printer.ReleaseHdc()
            work_dw.Disp.AfterDraw.DrawItem(Printer.Hdc(), CppData)
            Printer.ReleaseHdc()
            '表示エリア退避
            ox = MX1
            ' The screen panel is temporarily resized to the printer page and rescaled to the
            ' print window, with Y flipped as SX1, SY2 to SX2, SY1, so its after-draw items land
            ' on the page. The display area and size are put back afterwards.
            oy = MY1
            ix = MX2
            iy = MY2
            ow = work_dw.P1Graphics.Width
            oh = work_dw.P1Graphics.Height
            work_dw.P1Graphics.Width = Printer.Width - 1
            work_dw.P1Graphics.Height = Printer.Height - 1
            work_dw.P1Graphics.Scale(SX1, SY2, SX2, SY1)
            work_dw.Disp.AfterDraw.DrawItem(Printer.Graphics())
            '表示エリア復元
            MX1 = ox : MY1 = oy
            MX2 = ix : MY2 = iy
            work_dw.P1Graphics.Width = ow
            work_dw.P1Graphics.Height = oh
            work_dw.P1Graphics.Scale(ox, iy, ix, oy)
        Else
            Call DataSetLibrary.DataSet.Instance.CppFacade.CppDispTfdata(0, 0, CppData)
        End If
        ' Putting the saved colours back keeps the print-only changes out of the shared table.
        For i = 1 To 255
            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetL_COL(i, tcol(i))
            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetF_COL(i, tfcol(i))
        Next
    End Sub
    Public Sub StringPrint2(ByRef coment As String, ByRef B As Single, ByRef k As Short, Optional ByVal ofsx As Integer = 0, Optional ByVal ofsy As Integer = 0)
        Dim xx As Single
        Dim yy As Single
        Dim str As String
        Dim sz As SizeF
        ' The footer shows the board file name without its extension, then the comment and the
        ' current date and time.
        str = FileUtility.GetFileNameNoExt(B_FILE_NAME)
        Printer.FontSize = CommentFSize

        sz = Printer.MeasureString(" ")

        ' X starts one space width in from the left, in drawing units (divided by B), plus ofsx.
        xx = (sz.Width / B) + ofsx
        ' Measured widths are multiplied by 25.4/100 to compare with ScaleWidth. If the full text
        ' would run past the right edge, it is centred instead, with xx clamped at 0.
        If WBAI(k) = 0 And chkLayout.Checked = False Then '部品単位に作製して、レイアウトしない時にはみ出し処理
            Dim sz2 As SizeF
            sz2 = Printer.MeasureString(str & "      " & coment & "   " & FormatDateTime(Now, DateFormat.GeneralDate))
            If (Printer.ScaleWidth / B - xx) < (sz2.Width * 25.4 / 100 / B) Then
                xx = (Printer.ScaleWidth - (sz2.Width * 25.4 / 100)) / (B * 2)
                If xx < 0 Then xx = 0
            End If
        End If
        ' Y is one text line up from the bottom of the page, minus ofsy.
        yy = ((Printer.ScaleHeight - (sz.Height * 25.4 / 100)) / B) - ofsy

        ' coment is ByRef, so the caller's own variable also gets the date appended.
        coment = coment & "   " & FormatDateTime(Now, DateFormat.GeneralDate)
        Printer.CurrentX = xx
        Printer.CurrentY = yy
        ' Text is drawn only when the start point lies on the page.
        If Printer.InPoint(xx, yy) = True Then
            Printer.DrawString(str & "      " & coment)
        End If
    End Sub
    Public Sub StringPrint(ByRef coment As String, ByRef B As Single, ByRef k As Short, Optional ByVal ofsx As Integer = 0, Optional ByVal ofsy As Integer = 0)
        Dim xx As Single
        Dim yy As Single
        Dim str As String
        Dim sz As SizeF
        str = FileUtility.GetFileNameNoExt(B_FILE_NAME)
        Printer.FontSize = CommentFSize

        ' coment is ByRef, so the caller's variable gains the date as well.
        coment = coment & "   " & FormatDateTime(Now, DateFormat.GeneralDate)

        sz = Printer.MeasureString(" ")
        ' X is seven space widths plus ofsx, and Y is one line above the bottom minus ofsy. Both
        ' are divided by B to become drawing units.
        xx = (sz.Width * 25.4 / 100 * 7) + ofsx
        yy = Printer.ScaleHeight - (sz.Height * 25.4 / 100) - ofsy
        Printer.CurrentX = xx / B
        Printer.CurrentY = yy / B
        If Printer.InPoint(xx, yy) = True Then
            Printer.DrawString(str & "      " & coment)
        End If
    End Sub
#Region "穴位置印刷処理"
    Private Sub PrintAnazu()
        Dim HCount As Single
        Dim i As Short
        Dim j As Short
        Dim OFXY(1) As Single
        Dim MSG() As String

        HSW = 0
        HCount = 0
        ' Mode 8 requires every selected HoleThr row to match at least one flagged hole-set entry.
        ' Mode 9 only requires some flagged entry.
        If wx(10) = 8 Then
            For i = 0 To ThrList.Items.Count - 1
                If HoleThr(2, i + 1) = 1 Then
                    HCount = 0
                    For j = 1 To HoleSetTbl(0).DCD
                        If (HoleThr(0, i + 1) = HoleSetTbl(j).ft(0)) And (HoleThr(1, i + 1) = HoleSetTbl(j).ft(1)) Then
                            HCount = HCount + HoleSetTbl(j).flg
                        End If
                    Next
                    ' The message names the first selected row without holes. Setting CurrentPage
                    ' to -1 also ends the direct-output loop in CMD_PRI_Click.
                    If HCount = 0 Then
                        MSG = {ResourcesGetString(7656), " ", CStr(i + 1), ResourcesGetString(5269), ":", ResourcesGetString(7311)}
                        MsgBox(String.Concat(MSG))
                        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        Printer.CurrentPage = -1
                        Exit Sub
                    End If
                End If
            Next
        Else
            For j = 1 To HoleSetTbl(0).DCD
                HCount = HCount + HoleSetTbl(j).flg
            Next
            If HCount = 0 Then
                MsgBox(ResourcesGetString(7311))
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Printer.CurrentPage = -1
                Exit Sub
            End If
        End If

        ' Hole drawings always use the scale and offsets stored for slot 1.
        B = WBAI(1)
        OFXY(0) = WOFXY(0, 1)
        OFXY(1) = WOFXY(1, 1)
        ' HPGL output passes phs as False, so PRI_DOT_SIZE is left as it was.
        If chkHPGL.CheckState = CheckState.Unchecked Then
            Call CalcScale(B, OFXY(0), OFXY(1))
        Else
            Call CalcScale(B, OFXY(0), OFXY(1), False)
        End If

        Px1 = SX1
        Py1 = SY1
        Px2 = SX2
        Py2 = SY2
        ' The first character of WFLAG(1) being "0" sets PHABA_SW to 1, and the second character
        ' is read as the Ref_PF number (0 when it is not numeric).
        If Mid(WFLAG(1), 1, 1) = "0" Then
            PHABA_SW = 1
        Else
            PHABA_SW = 0
        End If
        ' Both OUT_CNT_SW entries are cleared before each Anazu call.
        Ref_PF = CShort(Val(Mid(WFLAG(1), 2, 1)))
        OUT_CNT_SW(0) = 0
        OUT_CNT_SW(1) = 0
        Call Anazu()
    End Sub
#End Region
#Region "部品リストキック"

#End Region
End Class
