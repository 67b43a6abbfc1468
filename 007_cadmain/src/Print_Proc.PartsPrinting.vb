' Prints the parts layer of a board drawing and a matching parts legend on the form's Printer, and
' manages a small reference-size text box. Print_Parts_MK walks one layer's figure records and
' looks up each part's board name in the shared PcolTbl colour table. For each match it draws a
' rotated outline rectangle, with an optional circle and cross. Print_Parts_MK2 then lists the
' same table entries with their placement counts, flowing the rows into columns and onto new
' pages. Both use PcolTbl(0).col as the entry count and apply the same Mount_Men filter on PSYU
' and the same white/black colour swap. Print_Parts_MK2 resumes from P_Start and reports an
' unfinished list through wx(23) and Page.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary
Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form


	'PRINT プログラム

    Private Sub Assist_WSOU_Set(ByVal NO As Integer, ByVal ZCnt As Integer, ByVal SOUZOK As Integer)
        ' The attribute is stored in column ZCnt, but the layer name and number go to column
        ' ZumenCnt, a shared field read at call time.
        WS_ZOK(NO, ZCnt) = SOUZOK
        WS_NM(NO, ZumenCnt) = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(SOUZOK)
        WS_NO(NO, ZumenCnt) = GLOBAL_Renamed.GetLayerNoFromZNoB(SOUZOK)
        Dim i As Integer
        ' PrtCol(0) holds the number of print colours. Only the first PrtColLayer entry equal to
        ' SOUZOK has its TmpCol and PrtCol overwritten with the fixed colour value; later
        ' duplicates are left unchanged.
        For i = 1 To PrtCol(0)
            If SOUZOK = PrtColLayer(i) Then
                TmpCol(i) = 11119017
                PrtCol(i) = 11119017
                Exit For
            End If
        Next
    End Sub

    Private Sub DispLayout_Parts()
        On Error Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Draws every part record of layer pl onto the Printer using its colour-table entry, scaled
    ''' through the clip window and scale given as arguments. Sets PRI_Flg to 1 once at least one
    ''' part is drawn and never clears it.
    ''' </summary>
    Public Sub Print_Parts_MK(ByVal pl As Integer, ByVal Mount_Men As Integer, ByVal TF_IX() As Common.TFIndex, ByVal TF_DT() As Common.TFDATA_MODULE.TFDATA, ByVal minx As Single, ByVal miny As Single, ByVal maxx As Single, ByVal maxy As Single, ByVal XC As Single, ByVal YC As Single, ByVal DS As Single, ByVal colmd As Integer, ByVal MirrorMd As Integer, ByRef PRI_Flg As Integer, ByVal Dspmd As Integer)
        Dim ss As Common.VecTbl_MODULE.VecTbl
        Dim kkno(1) As Integer
        Dim CountryID As Long
        Dim Lno As Long
        Dim PL1 As Integer
        Dim i As Integer, i2 As Integer
        Dim kk(1) As Integer
        Dim LL As Common.DspLine
        Dim cc As Common.DspArc
        Dim rad As Single
        Dim BCNM As Long
        Dim msg As String
        Dim X2 As Double, Y2 As Double, K As Double
        Dim A As Double, B As Double
        Dim DX(1) As Single, DY(1) As Single
        Dim OptimX(3) As Single, OptimY(3) As Single, OptimX2(3) As Single, OptimY2(3) As Single

        On Error GoTo ErrorHandl

        ' Nothing is printed unless bit &H40 of PayViewer is set, the colour table has at least
        ' one entry and pl is nonzero.
        If (DD_Data_MODULE.PayViewer And &H40) = 0 Then Exit Sub
        If DD_Data_MODULE.PcolTbl(0).col < 1 Then 'PrtcolがBlack(最大色数)だけの状態ではエラーにして返す
            Exit Sub
        End If
        If pl = 0 Then Exit Sub

        ' LL carries the clip window, centre and scale for lines, and cc carries the same for
        ' circles. Their disp_width is then replaced by Dspmd.
        LL.xmin = minx
        LL.ymin = miny
        LL.xmax = maxx
        LL.ymax = maxy
        LL.XC = XC
        LL.YC = YC
        LL.dot1 = DS
        LL.disp_width = 1
        LL.wdt = 0.45
        LL.draw_mode = 13
        LL.CNT = 1
        LL.act_layer = -1

        cc.xmin = minx
        cc.ymin = miny
        cc.xmax = maxx
        cc.ymax = maxy
        cc.XC = XC
        cc.YC = YC
        cc.dot1 = DS
        cc.disp_width = 1
        cc.wdt = 0.1
        cc.draw_mode = 13
        cc.act_layer = -1

        LL.disp_width = Dspmd       'LINE wid
        cc.disp_width = Dspmd       'ARC wid

        PL1 = pl
        i2 = (PL1) - 270
        ' The layer's index entry must be in use and have KASI zero. Records from SP up to, but
        ' not including, EP are then scanned.
        If TF_IX(PL1).flg = 0 Then
            'bug
            Exit Sub
        End If
        If TF_IX(PL1).KASI <> 0 Then
            'bug
            Exit Sub
        End If
        Lno = TF_IX(PL1).SP
        Do While Lno < TF_IX(PL1).EP

            If TF_DT(Lno).flg <> 0 Then
                ' An IID 9 record is a jump: R(0) gives the next record index. Continue Do skips
                ' the increment at Skiptf, so the scan resumes exactly at that record.
                If TF_DT(Lno).IID = 9 Then
                    Lno = TF_DT(Lno).R(0)
                    Continue Do
                End If
                ' The record's text field is decoded into WW1(0) and its first 15 bytes are read
                ' as a string. Records whose name starts with "#" are skipped.
                Common.Declare_Nclstd.GETFIELD_TFDT(TF_DT(Lno), DD_Data_MODULE.WW1(0))
                msg = Common.StringUtility.BtoS(DD_Data_MODULE.WW1(0).c, 15)
                If Strings.Left(msg, 1) = "#" Then
                    GoTo Skiptf
                End If

                ' R(0) and R(1) give the part position and R(2) its rotation angle in radians, fed
                ' straight to Math.Cos and Math.Sin. R(7) indexes BF_IX for the board name.
                X2 = TF_DT(Lno).R(0)
                Y2 = TF_DT(Lno).R(1)
                K = TF_DT(Lno).R(2)
                BCNM = TF_DT(Lno).R(7)

                ' Cyan is the starting colour; a part whose name matches no colour-table entry is not printed.
                CountryID = RGB(0, 255, 255)

                msg = FilePackage.BoadFileModule.BF_IX(BCNM).B_NM_String

                ' This is a linear search by trimmed name. When nothing matches, the For leaves i
                ' at count + 1 and the record is skipped, so below this point i always points at
                ' the matching entry.
                For i = 1 To DD_Data_MODULE.PcolTbl(0).col
                    If msg = Trim(DD_Data_MODULE.PcolTbl(i).pnm) Then
                        CountryID = DD_Data_MODULE.PcolTbl(i).col
                        Exit For
                    End If
                Next i
                If i > DD_Data_MODULE.PcolTbl(0).col Then GoTo Skiptf
                '(必要ならば)除外チェック
                If Mount_Men <> 0 Then
                    If Mount_Men = 1 And DD_Data_MODULE.PcolTbl(i).PSYU = 0 Then GoTo Skiptf
                    If Mount_Men = 2 And DD_Data_MODULE.PcolTbl(i).PSYU = 1 Then GoTo Skiptf
                End If

                ' White (16777215) and black (0) are exchanged, so a white entry prints black and
                ' a black one prints white; all other colours pass through unchanged.
                If CountryID = 16777215 Then CountryID = 0 Else If CountryID = 0 Then CountryID = 16777215
                LL.col = CountryID
                cc.col = CountryID
                ' Lw 0, 1 and 2 give widths 0.3, 0.15 and 0.08. Any other Lw keeps the width of
                ' the previously drawn part, or 0.45 for the first one.
                If DD_Data_MODULE.PcolTbl(i).Lw = 0 Then LL.wdt = 0.3
                If DD_Data_MODULE.PcolTbl(i).Lw = 1 Then LL.wdt = 0.15
                If DD_Data_MODULE.PcolTbl(i).Lw = 2 Then LL.wdt = 0.08

                ' These are the corners of the entry's outline box in part-local coordinates,
                ' ordered (X0,Y0), (X1,Y0), (X1,Y1), (X0,Y1) so that consecutive corners form the
                ' edges.
                OptimX(0) = DD_Data_MODULE.PcolTbl(i).X(0)
                OptimY(0) = DD_Data_MODULE.PcolTbl(i).Y(0)
                OptimX(1) = DD_Data_MODULE.PcolTbl(i).X(1)
                OptimY(1) = DD_Data_MODULE.PcolTbl(i).Y(0)
                OptimX(2) = DD_Data_MODULE.PcolTbl(i).X(1)
                OptimY(2) = DD_Data_MODULE.PcolTbl(i).Y(1)
                OptimX(3) = DD_Data_MODULE.PcolTbl(i).X(0)
                OptimY(3) = DD_Data_MODULE.PcolTbl(i).Y(1)

                ' Each corner is rotated by K and offset to (X2, Y2), and the edge runs to the
                ' next corner, wrapping from 3 back to 0. Example: a part at (10, 20) with K = 0
                ' and box X -1..1, Y -2..2 gives corners (9,18), (11,18), (11,22), (9,22); with K
                ' = π/2, corner (-1,-2) maps to (12, 19). The rotated corners are kept in
                ' OptimX2/OptimY2 for the marks.
                For i2 = 0 To 3
                    A = OptimX(i2)
                    B = OptimY(i2)
                    DX(0) = X2 + A * Math.Cos(K) - B * Math.Sin(K)
                    DY(0) = Y2 + A * Math.Sin(K) + B * Math.Cos(K)
                    OptimX2(i2) = DX(0)
                    OptimY2(i2) = DY(0)
                    If i2 = 3 Then
                        A = OptimX(0)
                        B = OptimY(0)
                    Else
                        A = OptimX(i2 + 1)
                        B = OptimY(i2 + 1)
                    End If

                    DX(1) = X2 + A * Math.Cos(K) - B * Math.Sin(K)
                    DY(1) = Y2 + A * Math.Sin(K) + B * Math.Cos(K)
                    ss.x1 = DX(0)
                    ss.y1 = DY(0)
                    ss.x2 = DX(1)
                    ss.y2 = DY(1)

                    Common.Declare_Nclstd.DISP_LINE(Printer.Hdc, LL, ss)
                    ' Every drawing call is followed by ReleaseHdc before Printer.Hdc is requested
                    ' again.
                    Printer.ReleaseHdc()
                Next i2

                '丸つけたり*	つけたりするルーチン

                If DD_Data_MODULE.PcolTbl(i).MK = 1 Or DD_Data_MODULE.PcolTbl(i).MK = 3 Then
                    ' MK 1 or 3 adds a circle. Its radius is half the shorter side of the
                    ' unrotated box, scaled to 85%, and it is centred at the midpoint of diagonal
                    ' corners 0 and 2. Example: a 2 by 4 box gives rad 1 and a drawn radius of
                    ' 0.85.
                    If Math.Abs(OptimX(2) - OptimX(0)) < Math.Abs(OptimY(2) - OptimY(0)) Then
                        rad = (Math.Abs(OptimX(2) - OptimX(0))) / 2
                    Else
                        rad = (Math.Abs(OptimY(2) - OptimY(0))) / 2
                    End If
                    A = (OptimX2(0) + OptimX2(2)) / 2
                    B = (OptimY2(0) + OptimY2(2)) / 2
                    Common.Declare_Nclstd.DISP_CIRCLE(Printer.Hdc, cc, A, B, rad * 0.85)
                    Printer.ReleaseHdc()
                End If
                If DD_Data_MODULE.PcolTbl(i).MK = 2 Or DD_Data_MODULE.PcolTbl(i).MK = 3 Then
                    ' MK 2 or 3 adds a cross formed by the two diagonals of the rotated box,
                    ' corner 0 to 2 and corner 1 to 3, drawn with the outline pen.
                    ss.x1 = OptimX2(0)
                    ss.y1 = OptimY2(0)
                    ss.x2 = OptimX2(2)
                    ss.y2 = OptimY2(2)
                    Common.Declare_Nclstd.DISP_LINE(Printer.Hdc, LL, ss)
                    Printer.ReleaseHdc()

                    ss.x1 = OptimX2(1)
                    ss.y1 = OptimY2(1)
                    ss.x2 = OptimX2(3)
                    ss.y2 = OptimY2(3)
                    Common.Declare_Nclstd.DISP_LINE(Printer.Hdc, LL, ss)
                    Printer.ReleaseHdc()

                End If
                ' This is set for every drawn part, so the caller can tell that something reached
                ' the page.
                PRI_Flg = 1
            End If
Skiptf:
            Lno = Lno + 1
        Loop

        Exit Sub

ErrorHandl:
        ' Any runtime error is ignored and execution continues with the statement after the one
        ' that failed.
        Resume Next

    End Sub



    ''' <summary>
    ''' Prints the legend table for side lay - 270. It starts with a header of title, file name,
    ''' date and page, then prints one row per PcolTbl entry from P_Start onward that has a nonzero
    ''' count on that side. Each row shows the entry's symbol, name, right-aligned count and a ○
    ''' mark for PSYU entries. Rows flow down columns 64 units wide and then across the page. When
    ''' no further column fits, it starts a new page, stores the next entry in P_Start, raises Page,
    ''' sets wx(23) to 1 and returns.
    ''' </summary>
    Private Sub Print_Parts_MK2(ByVal lay As Integer, ByVal Mount_Men As Integer)
        Dim PartsCol As Long
        Dim xx, yy As Single
        Dim OWID As Single, ODMD As Single

        Dim TTT() As Single, UUU() As Single
        Dim A, B As Double

        Dim ZZZ() As Single, KKK() As Single
        ReDim ZZZ(3), KKK(3)
        Dim PartsName As String

        Dim ix, i2 As Integer

        Dim fnm As String

        Dim CirR As Single
        Dim Mflg As Byte
        Dim SizeX As Single, SizeY As Single
        Dim HardSX As Long, HardSY As Long
        Dim TateMM_per_TateP As Double, YokoMM_per_YokoP As Double
        Dim PadX As Single, PadY As Single
        Dim SPACEX As Single
        Dim Gyouacce As Single
        Dim FYY As Single, FY As Single
        Dim ENDX As Single
        ReDim TTT(1), UUU(1)

        ' The file name without its extension appears in the header line.
        fnm = FilePackage.FileLyoutModule.B_FILE_NAME
        fnm = Common.FileUtility.GetFileNameNoExt(fnm)

        On Error GoTo ErrorHandl

        If DD_Data_MODULE.PcolTbl(0).col = 0 Then Exit Sub
        If lay = 0 Then Exit Sub
        CirR = 1.12

        ' The current pen width and draw mode are saved here and restored at the normal end of the
        ' method.
        OWID = Printer.DrawWidth
        ODMD = Printer.DrawMode

        SizeX = Printer.GetDeviceCapsP(4)
        SizeY = Printer.GetDeviceCapsP(6)
        HardSX = Printer.GetDeviceCapsP(88)
        HardSY = Printer.GetDeviceCapsP(90)
        ' These device-capability ratios are scaled by 25.4 (millimetres per inch). A zero result
        ' falls back to 2.
        TateMM_per_TateP = Printer.GetDeviceCapsP(112) / HardSX * 25.4
        YokoMM_per_YokoP = Printer.GetDeviceCapsP(113) / HardSY * 25.4

        If TateMM_per_TateP = 0 Then TateMM_per_TateP = 2
        If YokoMM_per_YokoP = 0 Then YokoMM_per_YokoP = 2

        Printer.DrawMode = 13
        Printer.DrawStyle = 2

        'バッディング・サイズ(inch)
        PadX = Printer.Width / 56.6929
        PadY = Printer.Height / 56.6929
        'バッディング・サイズ(cm)
        xx = HTblX2(1) + TateMM_per_TateP - 10.0#
        yy = HTblY2(1) + YokoMM_per_YokoP - 40.0#
        If xx < 1 Then xx = 3
        If yy < 1 Then yy = 3
        'A4縦向きの場合
        If xx > SizeX - 65 Then
            xx = SizeX - 65
        End If
        ' The table's top-left origin is (5, 3) in printer units; later columns are placed
        ' relative to xx.
        xx = 5
        yy = 3

        ' DoEvents lets the form process pending messages before drawing starts.
        System.Windows.Forms.Application.DoEvents()

        Mflg = 0

        Dim ThisX As Double = xx
        Dim ThisY As Double = yy

        Printer.CurrentX = ThisX + 18
        Printer.CurrentY = ThisY

        Printer.FontSize = CommentFSize

        SPACEX = Printer.TextWidth(" ")
        ' Every horizontal table rule starts Gyouacce (2.8) to the left of the column's x.
        Gyouacce = 2.8

        Dim lix As Integer
        ' The loop runs exactly once, for side index lay - 270, which is used to index CNT.
        For ix = (lay - 270) To (lay - 270)

            ThisX = xx


            Dim DrawLine As Integer = 0
            Dim widx As Integer
            ' The header and rows are drawn only if some entry has a nonzero count on this side.
            For widx = 1 To DD_Data_MODULE.PcolTbl(0).col
                If DD_Data_MODULE.PcolTbl(widx).CNT(ix) > 0 Then
                    DrawLine = 1
                    Exit For
                End If
            Next

            If DrawLine <> 0 Then
                Printer.DrawWidth = 1
                PartsCol = 0
                FYY = ThisY - 0.7
                Printer.Line(ThisX - Gyouacce, FYY, ThisX + 64, FYY, PartsCol, False, False)
                Printer.CurrentX = ThisX + 14
                Printer.CurrentY = ThisY - 0.5
                ' Side 0 uses title resource 8732 and any other side uses 8733. Tabs separate the
                ' title, the file name with date, and the page number.
                If ix <> 0 Then
                    Printer.DrawString("【" & Common.UpgradeUtility.ResourcesGetString(8733) & "】" & Chr(9) & Chr(9) & "     [" & fnm & "]" & "  " & Common_Module.GetDate() & Chr(9) & "Page=" & Page)
                Else
                    Printer.DrawString("【" & Common.UpgradeUtility.ResourcesGetString(8732) & "】" & Chr(9) & Chr(9) & "     [" & fnm & "]" & "  " & Common_Module.GetDate() & Chr(9) & "Page=" & Page)
                End If

                ' ENDX is the right edge of the current column, 64 units to the right of its x.
                ENDX = ThisX + 64
                Printer.Line(ThisX - Gyouacce, FYY + 4.3, ENDX, FYY + 4.3, PartsCol, False, False)

                ThisY = ThisY + 3.3

                Printer.CurrentX = ThisX + 17
                Printer.CurrentY = ThisY + 0.2
                Printer.DrawString("部品名　　    配置数 SMD")
                Printer.Line(ThisX - Gyouacce, ThisY + 3.8, ENDX, ThisY + 3.8, PartsCol, False, False)

                ' FYY2 records the bottom of the column-title row; every new column restarts at
                ' this height.
                Dim FYY2 As Double = ThisY + 3.8

                ThisY = ThisY + 3 + 2

                ' The loop starts at P_Start, so a call made after a page break continues from the
                ' entry that did not fit.
                For lix = P_Start To DD_Data_MODULE.PcolTbl(0).col

                    If DD_Data_MODULE.PcolTbl(lix).CNT(ix) = 0 Then Continue For

                    If Mount_Men <> 0 Then
                        If Mount_Men = 1 And DD_Data_MODULE.PcolTbl(lix).PSYU = 0 Then Continue For
                        If Mount_Men = 2 And DD_Data_MODULE.PcolTbl(lix).PSYU = 1 Then Continue For
                    End If

                    ThisX = xx
                    PartsName = Trim(DD_Data_MODULE.PcolTbl(lix).pnm)
                    PartsCol = DD_Data_MODULE.PcolTbl(lix).col
                    ' The same white/black swap as on the drawing is applied, so legend symbols
                    ' match the printed parts.
                    If PartsCol = 16777215 Then PartsCol = 0 Else If PartsCol = 0 Then PartsCol = 16777215

                    ' Lw 0 and 1 both give pen width 2, and Lw 2 gives 1. Any other value keeps
                    ' width 1, left by the previous rule.
                    If DD_Data_MODULE.PcolTbl(lix).Lw = 0 Then Printer.DrawWidth = 2  '太い
                    If DD_Data_MODULE.PcolTbl(lix).Lw = 1 Then Printer.DrawWidth = 2   '普通
                    If DD_Data_MODULE.PcolTbl(lix).Lw = 2 Then Printer.DrawWidth = 1  '細い

                    ' The symbol is a 3.2 by 3.2 square centred on (ThisX, ThisY), drawn edge by
                    ' edge with wrap-around as in Print_Parts_MK. The circle uses radius CirR
                    ' (1.12) and the cross uses the square's diagonals.
                    ZZZ(0) = -1.6
                    KKK(0) = -1.6
                    ZZZ(1) = 1.6
                    KKK(1) = -1.6
                    ZZZ(2) = 1.6
                    KKK(2) = 1.6
                    ZZZ(3) = -1.6
                    KKK(3) = 1.6


                    ' Each row advances ThisY by 1 here and by 3 after its rule, 4 units in total.
                    ThisY = ThisY + 1
                    For i2 = 0 To 3
                        A = ZZZ(i2)
                        B = KKK(i2)
                        TTT(0) = ThisX + A
                        UUU(0) = ThisY + B
                        If i2 = 3 Then
                            A = ZZZ(0)
                            B = KKK(0)
                        Else
                            A = ZZZ(i2 + 1)
                            B = KKK(i2 + 1)
                        End If

                        TTT(1) = ThisX + A
                        UUU(1) = ThisY + B
                        Printer.Line(TTT(0), UUU(0), TTT(1), UUU(1), PartsCol, False, False)
                    Next i2

                    If DD_Data_MODULE.PcolTbl(lix).MK = 1 Or DD_Data_MODULE.PcolTbl(lix).MK = 3 Then '円をかく
                        Printer.Circle(ThisX, ThisY, CirR, PartsCol, False)

                    End If
                    If DD_Data_MODULE.PcolTbl(lix).MK = 2 Or DD_Data_MODULE.PcolTbl(lix).MK = 3 Then '十字線をかく
                        Printer.Line(ThisX + ZZZ(0), ThisY + KKK(0), ThisX + ZZZ(2), ThisY + KKK(2), PartsCol, False, False)
                        Printer.Line(ThisX + ZZZ(1), ThisY + KKK(1), ThisX + ZZZ(3), ThisY + KKK(3), PartsCol, False, False)

                    End If


                    ThisX = ThisX + 1.6F + 2
                    Printer.CurrentX = ThisX

                    Printer.CurrentY = ThisY - 1.5

                    Printer.DrawString(PartsName)

                    ' The count column starts at xx + 43: 3.2 for the symbol, 38.6 for the name
                    ' column and a 1.2 gap.
                    ThisX = xx + 3.2
                    ThisX = ThisX + 38.6
                    ThisX = ThisX + 1.2

                    Printer.CurrentX = ThisX
                    ' Str puts a leading space before positive numbers, so the result is trimmed
                    ' and then left-padded to four characters. Example: a count of 5 becomes "
                    ' 5"; counts of four or more digits print as they are.
                    PartsName = Trim(Str(DD_Data_MODULE.PcolTbl(lix).CNT(ix)))
                    If Len(PartsName) < 4 Then
                        PartsName = Space(4 - Len(PartsName)) & PartsName
                    End If

                    Printer.DrawString(PartsName)

                    ' The SMD column starts 13.8 further right, and only the ○ mark is printed
                    ' there, only for entries with PSYU nonzero.
                    ThisX = ThisX + 13.4

                    ThisX = ThisX + 0.4
                    Printer.CurrentX = ThisX

                    PartsName = Trim(Str(DD_Data_MODULE.PcolTbl(lix).CNT(1)))
                    If DD_Data_MODULE.PcolTbl(lix).PSYU <> 0 Then
                        PartsName = "○"
                        Printer.DrawString(PartsName)

                    End If

                    Printer.DrawWidth = 1
                    PartsCol = 0
                    ' A thin black rule 2.2 below the row closes it, and FY keeps that position
                    ' for the vertical rules.
                    FY = ThisY + 2.2
                    Printer.Line(xx - Gyouacce, FY, ENDX, FY, PartsCol, False, False)

                    ThisY = ThisY + 3
                    ' When the next row would pass SizeY - 7, the column is closed with its outer
                    ' and inner vertical rules, running from FYY down to the last row rule at FY.
                    ' The next column then starts 68 units to the right, at the height of FYY2.
                    If ThisY > SizeY - 7 Then
                        Printer.DrawWidth = 1
                        PartsCol = 0
                        ThisX = xx
                        Printer.Line(ThisX - Gyouacce, FYY, ThisX - Gyouacce, FY, PartsCol, False, False)

                        ThisX = ThisX + 3.2
                        ThisY = FYY + 4.3
                        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False) ''羅列のたて縦
                        ThisX = ThisX + 38.6
                        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False)
                        ThisX = ThisX + 13.4
                        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False)
                        Printer.Line(ENDX, FYY, ENDX, FY, PartsCol, False, False) ''羅列の終わりのたて

                        yy = FYY2
                        FYY = yy
                        xx = xx + 64 + 4

                        ' If the new column's right edge would pass SizeX and entries remain, the
                        ' page is ejected and the method returns with P_Start, Page and wx(23) set
                        ' so the remaining rows can continue on the next call. The pen restore at
                        ' the end is not reached on this path.
                        If xx + 64 > SizeX Then
                            If lix < DD_Data_MODULE.PcolTbl(0).col Then
                                xx = 5
                                yy = FYY2
                                FYY = yy


                                Printer.NewPage() '改頁
                                Printer.CurrentPage += 1
                                P_Start = lix + 1
                                Page += 1
                                DD_Data_MODULE.wx(23) = 1
                                Exit Sub
                            End If
                        End If

                        ThisY = yy
                        ThisX = xx
                        ENDX = ThisX + 64
                        ' The new column opens with a top rule at FYY2, and Mflg records that at
                        ' least one column break has happened.
                        Printer.Line(ThisX - Gyouacce, ThisY, ENDX, ThisY, PartsCol, False, False)
                        ThisY = ThisY + 1.2
                        Mflg = 1
                    End If


                Next 'lix 個別の印刷
            End If

        Next ix
        Printer.DrawWidth = 1
        PartsCol = 0
        ThisX = xx
        ' These are the closing vertical rules for the last column. The outer lines start at FYY.
        ' The inner lines start at FYY after a column break, or 4.1 below it on the first column
        ' so they clear the title row.
        Printer.Line(ThisX - Gyouacce, FYY, ThisX - Gyouacce, FY, PartsCol, False, False)

        ThisX = ThisX + 3.2
        If Mflg Then ThisY = FYY Else ThisY = FYY + 3 + 1.1
        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False) ''羅列のたて縦
        ThisX = ThisX + 38.6
        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False)
        ThisX = ThisX + 13.4
        Printer.Line(ThisX, ThisY, ThisX, FY, PartsCol, False, False)
        Printer.Line(ENDX, FYY, ENDX, FY, PartsCol, False, False) ''羅列の終わりのたて

        Printer.DrawWidth = OWID
        Printer.DrawMode = ODMD

        ' wx(23) = 0 signals that the whole list fitted without another page break.
        DD_Data_MODULE.wx(23) = 0

        Exit Sub


ErrorHandl:

        ' The error text is shown in a message box and execution resumes after the statement that
        ' failed.
        MsgBox(ErrorToString(), , "Print_Parts_MK2 ERROR")
        Resume Next
    End Sub

    ''' <summary>
    ''' Play(0) and Play(1) default to 40 and 60. They are replaced by the LNO of the last Pcnv
    ''' entry with L_ZOK 3 and 13 respectively, and Pcnv(0).PNo gives the entry count.
    ''' </summary>
    Private Sub Set_Men()
        Dim i As Short

        Play(0) = 40
        Play(1) = 60
        For i = 1 To FilePackage.FileLyoutModule.Pcnv(0).PNo
            If FilePackage.FileLyoutModule.Pcnv(i).L_ZOK = 3 Then
                Play(0) = FilePackage.FileLyoutModule.Pcnv(i).LNO
            End If
            If FilePackage.FileLyoutModule.Pcnv(i).L_ZOK = 13 Then
                Play(1) = FilePackage.FileLyoutModule.Pcnv(i).LNO
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Entering the box selects all of its text so that typing replaces the value; MouseDown does
    ''' the same.
    ''' </summary>
    Private Sub Ref_S_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ref_S.Enter
        Ref_S.SelectionStart = 0
        Ref_S.SelectionLength = Len(Ref_S.Text)
    End Sub


    ''' <summary>
    ''' Accepts only period, backspace, key code 16, digits and Return; every other key is swallowed
    ''' by setting Handled. On Return, the text is checked to lie between 0.1 and 4.
    ''' </summary>
    Private Sub Ref_S_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Ref_S.KeyPress
        Dim KeyAscii As Integer = AscW(EventArgs.KeyChar)

        Select Case KeyAscii
            Case 46 'ピリオド
            Case 8 'BS
            Case 16
            Case 48 To 57 '0-9
            Case 13 'Return
                Dim Lw As Single
                Dim strMessage As String
                Lw = Val(Ref_S.Text)
                ' Out-of-range input shows a message and the text is clamped to the nearer bound.
                ' Example: "5" becomes "4", while "0.05" or an empty box (Val gives 0) becomes
                ' "0.1". Values within the range are left unchanged.
                If Lw < 0.1 Or Lw > 4.0# Then
                    If Lw > 4 Then
                        strMessage = Common.UpgradeUtility.ResourcesGetString(3227)
                    Else
                        strMessage = Common.UpgradeUtility.ResourcesGetString(9015)
                    End If
                    MsgBox(strMessage, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    If Lw > 4 Then
                        strMessage = "4"
                    Else
                        strMessage = "0.1"
                    End If
                    Ref_S.Text = strMessage
                    Ref_S.Focus()
                    Exit Sub
                End If
            Case Else
                EventArgs.Handled = True

        End Select

    End Sub

    Private Sub Ref_S_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Ref_S.MouseDown
        Ref_S.SelectionStart = 0
        Ref_S.SelectionLength = Len(Ref_S.Text)
    End Sub

    ''' <summary>
    ''' Holds two Single values that are fixed at construction and exposed read-only; the
    ''' parameterless constructor sets both to zero.
    ''' </summary>
    Public Class CurrentItem
        Private _index As Single
        Private _dcdPtr As Single

        Public Sub New(ByVal myIndex As Single, ByVal myDcdPtr As Single)
            _index = myIndex
            _dcdPtr = myDcdPtr
        End Sub

        Public Sub New()
            _index = 0
            _dcdPtr = 0
        End Sub

        Public ReadOnly Property Index() As Single
            Get
                Return _index
            End Get
        End Property

        Public ReadOnly Property DcdPtr() As Single
            Get
                Return _dcdPtr
            End Get
        End Property
    End Class
End Class
