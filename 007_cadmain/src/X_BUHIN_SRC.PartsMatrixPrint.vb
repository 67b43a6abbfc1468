' Prints a grid of board-face pictures, one per part in the PTN24, PTN36 and PTN16 pattern tables.
' PrintPartsMatrix sets up the layer tables PF_IX and PB_IX, the drawing codes and a cell layout
' for each table, then calls SUB01 for each flagged part whose chosen face has records. SUB01
' copies that face's records from BTF_DT into PB_DT and can add number labels, then adds a centre
' mark. On the first cell of a page it draws the cell grid. It then fits the face into its cell,
' draws it through CppDispTfdata, and prints the part name and a tick scale. The cell position
' ch/CV and the page flag SW are passed ByRef, so they carry over from one SUB01 call to the next.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.BFIndex_MODULE
Imports Common.TFIndex
Imports Common.DCAPT_MODULE
Imports Common.TFDATA_MODULE
Imports Common.MjrExceptionHandler
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Common.ReDim_UTILITY
Imports Common.Declare_Nclstd
Imports Common.StringUtility
Imports Common.Tblread_module
Imports DataSetLibrary
Imports Common.UpgradeUtility


Partial Friend Class X_BUHIN_SRC
    Inherits Common.HasTfdataGraphics

    Public WithEvents _ZoomCD_3 As System.Windows.Forms.Button
    Public WithEvents _ZoomCD_5 As System.Windows.Forms.Button
    Public WithEvents _ZoomCD_0 As System.Windows.Forms.Button
    Public WithEvents _ZoomCD_1 As System.Windows.Forms.Button
    Public WithEvents _ZoomCD_4 As System.Windows.Forms.Button
    Public WithEvents _ZoomCD_2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Fills the control arrays from the separately declared controls, so that code such as
    ''' PrintPartsMatrix can read OptA4A3 and Opt6 by index.
    ''' </summary>
    Private Sub InitializeButtons()
        CMD_SRC(0) = _CMD_SRC_0
        CMD_SRC(1) = _CMD_SRC_1

        CMD(0) = _CMD_0
        CMD(1) = _CMD_1
        CMD(2) = _CMD_2
        CMD(3) = _CMD_3
        CMD(4) = _CMD_4

        CMD_PRE(0) = _CMD_PRE_0
        CMD_PRE(1) = _CMD_PRE_1
        CMD_PRE(2) = _CMD_PRE_2


        OptA4A3(0) = _OptA4A3_0
        OptA4A3(1) = _OptA4A3_1

        Opt6(0) = _Opt6_0
        Opt6(1) = _Opt6_1

        OptWaku(0) = _OptWaku_0
        OptWaku(1) = _OptWaku_1
        OptWaku(2) = _OptWaku_2
    End Sub

    ''' <summary>
    ''' Draws one part into cell (ch, CV) of layout ptr for face Men, using the tcd, Klay, cell
    ''' sizes and MinLP values prepared by PrintPartsMatrix; XY is used as scratch space and is
    ''' overwritten.
    ''' </summary>
    Private Sub SUB01(ByRef Men As Short, ByRef Klay() As Short, ByRef ch As Short, ByRef CV As Short, ByRef CNT_H() As Short, ByRef CNT_V() As Short, ByRef ptr As Short, ByRef SW As Byte, ByRef pWth() As Single, ByRef pHgtP() As Single, ByRef pHgtT() As Single, ByRef XY() As Single, ByRef N As Integer, ByVal MinDC As Integer)
        Dim i As Short
        Dim j As Integer
        Dim k As Short
        Dim wk As Single
        Dim CCCC As String = ""
        Dim SP As Single
        Dim EP As Single
        Dim Sx As Single
        Dim Sy As Single
        Dim topx As Single, topy As Single
        Dim LIMIT_X As Single
        Dim LIMIT_Y As Single
        Dim asd As Single
        Dim WXX As Single, WYY As Single
        Dim d As Single
        Dim JJ As Integer
        Dim Ks As String
        Dim ms As Single
        Dim Ms0 As Single

        On Error GoTo SUB01_Error

        JJ = 0
        ' PB_DT is cut back to one slot. Slot 0 is never filled and records start at 1, which
        ' matches the SP = 1 set on PF_IX(0) and PF_IX(1) below.
        DoReDim(PB_DT, 0, False)

        j = FILE_LYOUT.BFIX.SP(Men)

        d = FILE_LYOUT.BFIX.y2(Men) - FILE_LYOUT.BFIX.y1(Men)
        ' Faces shorter than 11 get smaller label offsets and text.
        If d < 11 Then
            Ms0 = 0.15
            ms = 0.05
        Else
            Ms0 = 0.25
            ms = 0.15
        End If
20:
        ' EP(Men) is exclusive; records with flg = 0 are skipped.
        If j >= FILE_LYOUT.BFIX.EP(Men) Then GoTo 30
        bfdt = DataSetLibrary.FilePackage.BoadFileModule.BTF_DT(j)
        If bfdt.flg = 0 Then GoTo 10
        ' A record with IID 9 does not draw; its R(0) gives the next index to read, so the walk
        ' can jump within BTF_DT.
        If bfdt.IID = 9 Then
            j = bfdt.R(0)
            GoTo 20
        End If

        ' PB_DT grows by 100 slots whenever JJ reaches a multiple of 100. JJ = 0 grows it to 100,
        ' JJ = 100 grows it to 200, and so on, so slot JJ + 1 always exists.
        If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
        JJ = JJ + 1
        PB_DT(JJ) = bfdt

        If Chk_TAN.Checked = True Then
            ' With Chk_TAN checked, a typ 13 or 2 record with a positive R(7) also gets two extra
            ' records: a background shape and its text.
            If (bfdt.typ = 13 Or bfdt.typ = 2) And bfdt.R(7) > 0 Then
                GETFIELD_TFDT(bfdt, WW1(0))
                Ks = ""
                ' The label is the stored character codes, up to 8 and ending at the first zero;
                ' when there are none, it is the number in R(7) turned into text.
                If WW1(0).c(0) > 0 Then
                    For k = 0 To 7
                        If WW1(0).c(k) = 0 Then Exit For
                        Ks = Ks & Chr(WW1(0).c(k))
                    Next
                Else
                    Ks = bfdt.R(7)
                End If

                ' After the source record is stored, bfdt is rewritten as the label background on
                ' layer 289. PrintPartsMatrix gives that layer a grey line colour.
                bfdt.typ = 6
                bfdt.RID = 2

                bfdt.R(0) = bfdt.R(0) - ms
                bfdt.R(1) = bfdt.R(1) - ms

                ' The left shift grows with text length. For "123", d = (3 - 1) / 2 * 0.15 = 0.15,
                ' added to the fixed ms offset.
                d = (Len(Ks) - 1) / 2
                d = d * 0.15

                bfdt.R(0) = bfdt.R(0) - d

                bfdt.R(2) = 0
                bfdt.R(5) = 0
                bfdt.R(7) = -1
                bfdt.L = 289
                bfdt.DCD = MinDC

                GETFIELD_TFDT(bfdt, WW1(0))
                ' Ms0 sets the label size in R(3), with R(4) at three quarters of it.
                WW1(0).R(3) = Ms0
                WW1(0).R(4) = Ms0 * 0.75
                WW1(0).R(5) = 0.05
                PUTFIELD_TFDT(bfdt, WW1(0))

                If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
                JJ = JJ + 1
                PB_DT(JJ) = bfdt
                ' The same bfdt becomes the typ 7 text record, carrying the label string in its
                ' character field.
                bfdt.typ = 7
                bfdt.RID = 4
                PutStr(Ks, WW1(0).c)
                PUTFIELD_TFDT(bfdt, WW1(0))
                If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
                JJ = JJ + 1
                PB_DT(JJ) = bfdt

            End If
        End If

10:
        j = j + 1
        GoTo 20

30:
        ' The mark size is the larger face side divided by 40, held between 0.2 and 0.5. For a 120
        ' x 80 face, 120 / 40 = 3, which is cut to 0.5; a 4 x 2 face gives 0.1, which is raised to
        ' 0.2.
        Ms0 = FILE_LYOUT.BFIX.x2(Men) - FILE_LYOUT.BFIX.x1(Men)
        d = FILE_LYOUT.BFIX.y2(Men) - FILE_LYOUT.BFIX.y1(Men)
        If d > Ms0 Then Ms0 = d
        If Ms0 < 0.2 Then Ms0 = 0.2
        Ms0 = Ms0 / 40
        If Ms0 > 0.5 Then Ms0 = 0.5
        If Ms0 < 0.2 Then Ms0 = 0.2

        ' The mark goes on the layer found for L_ZOK 12 when Men is not 0, and on the L_ZOK 2
        ' layer otherwise. Fields not set here keep the values of the last record the loop read.
        If Men <> 0 Then
            bfdt.L = Klay(1)
        Else
            bfdt.L = Klay(0)
        End If


        bfdt.DCD = Klay(3)
        bfdt.typ = 1
        bfdt.RID = 1

        ' These two lines cross at the face centre (mx, my) and form an X.
        bfdt.R(0) = FILE_LYOUT.BFIX.mx(Men) - Ms0
        bfdt.R(1) = FILE_LYOUT.BFIX.my_Renamed(Men) + Ms0
        bfdt.R(2) = FILE_LYOUT.BFIX.mx(Men) + Ms0
        bfdt.R(3) = FILE_LYOUT.BFIX.my_Renamed(Men) - Ms0
        If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
        JJ = JJ + 1
        PB_DT(JJ) = bfdt

        bfdt.R(0) = FILE_LYOUT.BFIX.mx(Men) - Ms0
        bfdt.R(1) = FILE_LYOUT.BFIX.my_Renamed(Men) - Ms0
        bfdt.R(2) = FILE_LYOUT.BFIX.mx(Men) + Ms0
        bfdt.R(3) = FILE_LYOUT.BFIX.my_Renamed(Men) + Ms0
        If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
        JJ = JJ + 1
        PB_DT(JJ) = bfdt

        ' These vertical and horizontal lines are given without the mx/my centre added.
        bfdt.R(0) = 0
        bfdt.R(1) = Ms0
        bfdt.R(2) = 0
        bfdt.R(3) = -Ms0
        If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
        JJ = JJ + 1
        PB_DT(JJ) = bfdt

        bfdt.R(0) = -Ms0
        bfdt.R(1) = 0
        bfdt.R(2) = Ms0
        bfdt.R(3) = 0
        If JJ Mod 100 = 0 Then DoReDim(PB_DT, UBound(PB_DT) + 100, True)
        JJ = JJ + 1
        PB_DT(JJ) = bfdt

        ' PF_IX(0) and PF_IX(1) cover every record just built, from 1 to JJ, with EP exclusive.
        PF_IX(0).SP = 1
        PF_IX(0).EP = JJ + 1
        PF_IX(1).SP = 1
        PF_IX(1).EP = JJ + 1

        ' The first cell of a page is where the grid is drawn. If SW is already 1, a new page is
        ' started instead and the call returns before drawing, leaving ch and CV unchanged.
        If ch = 0 And CV = 0 Then
            If SW = 1 Then
                Printer.NewPage()
                Exit Sub
            Else
                SW = 1
                ms = pWth(ptr) * CNT_H(ptr)
                d = (pHgtP(ptr) + pHgtT(ptr)) * CNT_V(ptr)
                Printer.DrawWidth = 3
                ' Draws the thick outer box of the whole grid, then returns the pen to width 1.
                Printer.Line(cLft, cTop, cLft + ms, cTop + d, 0, True, False)
                Printer.DrawWidth = 1
                ' XY(0) serves as the loop counter here before it is reused for the view window.
                For XY(0) = 1 To CNT_H(ptr) - 1
                    Printer.Line(cLft + pWth(ptr) * XY(0), cTop, cLft + pWth(ptr) * XY(0), cTop + d, 0, False, False)
                Next XY(0)
                For XY(0) = 1 To CNT_V(ptr)
                    ' Each row gets two lines: one under the picture area and one under the title
                    ' strip below it.
                    Printer.Line(cLft, cTop + pHgtP(ptr) * XY(0) + pHgtT(ptr) * (XY(0) - 1), cLft + ms, cTop + pHgtP(ptr) * XY(0) + pHgtT(ptr) * (XY(0) - 1), 0, False, False)
                    Printer.Line(cLft, cTop + (pHgtP(ptr) + pHgtT(ptr)) * XY(0), cLft + ms, cTop + (pHgtP(ptr) + pHgtT(ptr)) * XY(0), 0, False, False)
                Next XY(0)

            End If

        End If
        XY(0) = FILE_LYOUT.BFIX.x1(Men)
        XY(2) = FILE_LYOUT.BFIX.x2(Men)
        ms = XY(2) - XY(0)
        topx = (XY(0) + XY(2)) / 2
        XY(1) = FILE_LYOUT.BFIX.y1(Men)
        XY(3) = FILE_LYOUT.BFIX.y2(Men)
        d = XY(3) - XY(1)
        topy = (XY(1) + XY(3)) / 2

        ' The view keeps the cell's shape. When the face is wider than the cell for its height,
        ' the width sets the scale; otherwise the height does. Either way cViewRate scales it.
        If (ms / d > pWth(ptr) / pHgtP(ptr)) Then
            XY(0) = topx - ms / 2 * cViewRate
            XY(2) = topx + ms / 2 * cViewRate
            XY(1) = topy - ms * pHgtP(ptr) / pWth(ptr) / 2 * cViewRate
            XY(3) = topy + ms * pHgtP(ptr) / pWth(ptr) / 2 * cViewRate
            ms = (XY(2) - XY(0)) * Printer.ScaleWidth / pWth(ptr)
            d = (XY(3) - XY(1)) * Printer.ScaleHeight / pWth(ptr)
        Else
            XY(0) = topx - d * pWth(ptr) / pHgtP(ptr) / 2 * cViewRate
            XY(2) = topx + d * pWth(ptr) / pHgtP(ptr) / 2 * cViewRate
            XY(1) = topy - d / 2 * cViewRate
            XY(3) = topy + d / 2 * cViewRate

            ms = (XY(2) - XY(0)) * Printer.ScaleWidth / pHgtP(ptr)
            d = (XY(3) - XY(1)) * Printer.ScaleHeight / pHgtP(ptr)
        End If

        With Printer
            ' Scale mode 6 is millimetres, so page positions match the millimetre cell sizes.
            .ScaleMode = 6

            ' These replace the branch results: ms and d become the world width and height of the
            ' whole printable page at the chosen scale.
            ms = (XY(2) - XY(0)) * Printer.ScaleWidth / pWth(ptr)
            d = (XY(3) - XY(1)) * Printer.ScaleHeight / pHgtP(ptr)
            .CurrentX = cLft + pWth(ptr) * ch + pWth(ptr) / 2
            .CurrentY = cTop + (pHgtP(ptr) + pHgtT(ptr)) * CV + pHgtP(ptr) / 2
            ' The window is moved so the face centre falls on the cell centre held in
            ' CurrentX/CurrentY.
            XY(0) = topx - (.CurrentX) * ms / .ScaleWidth
            XY(2) = topx + (.ScaleWidth - .CurrentX) * ms / .ScaleWidth

            ' The Y range is mirrored against the page, because page Y grows downward.
            XY(1) = topy - (.ScaleHeight - .CurrentY) * d / .ScaleHeight
            XY(3) = topy + .CurrentY * d / .ScaleHeight

            ' LIMIT_X and LIMIT_Y give the page size in twips-per-pixel units, from which the
            ' world-to-device factors WXX and WYY and the ratio asd are taken.
            LIMIT_X = .TwipsPerPixelX * .ScaleWidth
            LIMIT_Y = .TwipsPerPixelY * .ScaleHeight
            asd = (XY(2) - XY(0)) / LIMIT_X

            WXX = LIMIT_X / (XY(2) - XY(0))
            WYY = LIMIT_Y / (XY(3) - XY(1))
        End With

        ' WW here is the class-level parameter record passed to the draw call, not the caller's
        ' local array of the same name.
        WW(0).R(0) = WXX
        WW(0).R(1) = WYY
        WW(0).R(4) = 1
        WW(0).R(5) = haba_sw
        WW(0).R(6) = 0
        WW(0).R(7) = XY(0)
        WW(0).R(8) = XY(1)
        WW(0).R(9) = XY(2)
        WW(0).R(10) = XY(3)
        WW(0).R(15) = 1
        WW(0).R(16) = asd
        WW(0).R(17) = 10
        WW(0).R(18) = SYS_PARA(2) / 4
        WW(0).R(19) = cLft
        WW(0).R(20) = 0
        WW(0).R(21) = 0
        WW(0).R(22) = 0
        WW(0).R(23) = 0
        WW(0).R(24) = 1
        WW(0).R(25) = 0
        WW(0).R(26) = 0
        WW(0).R(27) = 0

        Printer.DrawMode = 13
        ' Draws the PB_DT records through the PF_IX and PB_IX layer tables onto the printer's
        ' device context, which is released straight after.
        DataSetLibrary.DataSet.Instance().CppFacade.CppDispTfdata(Printer.hDC(), 0, PF_IX, PB_DT, PB_IX, PB_DT, WW)
        Printer.ReleaseHdc()

        Select Case ptr
            Case 0
                CCCC = PTN24(N).Bname
            Case 1
                CCCC = PTN36(N).Bname
            Case 2
                CCCC = PTN16(N).Bname
        End Select

        ' The part name is centred in the title strip below the picture.
        Printer.CurrentX = cLft + pWth(ptr) * ch + (pWth(ptr) - Printer.TextWidth(CCCC)) / 2
        Printer.CurrentY = cTop + pHgtP(ptr) * (CV + 1) + pHgtT(ptr) * CV + (pHgtT(ptr) - Printer.TextHeight(CCCC)) / 2
        Printer.DrawString(CCCC)
        With Printer
            .CurrentX = cLft + pWth(ptr) * ch + pWth(ptr) / 2
            .CurrentY = cTop + (pHgtP(ptr) + pHgtT(ptr)) * CV + pHgtP(ptr) / 2
            ms = cLft + pWth(ptr) * (ch + 1)
            ' d works out as page millimetres per world unit. A window 300 wide on a 297 mm page
            ' gives 0.99, which becomes 9.9 mm between ticks.
            d = pWth(ptr) / (XY(2) - XY(0)) * Printer.ScaleWidth / pWth(ptr)
            If (d < 1) Then d = d * 10
            Sx = cLft + pWth(ptr) * ch
            Sy = cTop + pHgtP(ptr) * (CV + 1) + pHgtT(ptr) * CV
            i = 1
            Do
                Sx = Sx + d
                If Sx > ms Then Exit Do
                ' Every tenth tick is drawn 2 mm tall and the others 1 mm, along the bottom of the
                ' picture area.
                If i = 10 Then
                    Printer.Line(Sx, Sy - 2, Sx, Sy, 0, False, False)
                    i = 0
                Else
                    Printer.Line(Sx, Sy - 1, Sx, Sy, 0, False, False)
                End If
                i = i + 1

            Loop
        End With

        ' Moves to the next cell. It wraps to a new row after CNT_H cells, and back to row 0 after
        ' CNT_V rows, so the next call goes down the first-cell path.
        ch = ch + 1
        If ch = CNT_H(ptr) Then
            ch = 0
            CV = CV + 1
            If CV = CNT_V(ptr) Then CV = 0

        End If


        Exit Sub
' After showing the error, Resume Next carries on with the statement after the one that failed.
SUB01_Error:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "SUB01_Error")
        Resume Next
    End Sub

    Private Sub PrintPartsMatrix()
        Dim i As Short
        Dim Ks As String
        Dim ch As Short
        Dim CV As Short
        Dim ms As Single
        Dim n As Single
        Dim tcd As Short
        Dim temp As Single
        Dim WW(3) As Single
        Dim CNT_H(2) As Short
        Dim CNT_V(2) As Short
        Dim pHgtT(2) As Single
        Dim pWth(2) As Single
        Dim pHgtP(2) As Single
        Dim Klay(3) As Short
        Dim ptr As Short
        Dim ptr2 As Short
        Dim L As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim PXX() As Single
        Dim RN As Single
        Dim SW As Byte
        Dim MinDC As Single
        Dim MinLP As Integer
        Dim bf1 As TFDATA
        Dim SW4 As Byte
        Dim d As Single
        Dim DCC As DCAPT
        ' MinLP is the code of the typ 0 entry with the smallest R(0) among codes up to 9999. It
        ' is passed to SUB01 as the drawing code for label records.
        If Chk_TAN.Checked = True Then

            MinDC = 999
            For i = 1 To DC_TBL(0).cd
                Select Case DC_TBL(i).cd
                    Case Is > 9999
                        Exit For
                    Case Else
                        If DC_TBL(i).typ = 0 _
                        And DC_TBL(i).R(0) < MinDC Then
                            MinDC = DC_TBL(i).R(0)
                            MinLP = DC_TBL(i).cd
                        End If
                        GoTo CONTINUE_For_20
                End Select
CONTINUE_For_20:
            Next i 'For
        End If

        On Error GoTo PrintPartsMatrix_Err


        ' tcd selects the board face: 0 for the first Opt6 choice, 1 otherwise. It indexes BFIX.SP
        ' and EP.
        If Opt6(0).Checked = True Then
            tcd = 0
        Else
            tcd = 1
        End If

        ' Layers 1 to 255 are copied from TF_IX with empty ranges (EP = SP), so only the ranges
        ' SUB01 sets draw anything. L and Klay(0) take the last layer with L_ZOK 2, and Klay(1)
        ' takes the last with L_ZOK 12.
        For i = 1 To 255
            PF_IX(i) = TF_IX(i)
            PF_IX(i).flg = 1
            If PF_IX(i).L_ZOK = 2 Then L = PF_IX(i).F_COL
            PF_IX(i).EP = PF_IX(i).SP
            If PF_IX(i).L_ZOK = 2 Then
                Klay(0) = PF_IX(i).LNO
            End If
            If PF_IX(i).L_ZOK = 12 Then
                Klay(1) = PF_IX(i).LNO
            End If
            ' White and near-white colours are replaced by black (0), so nothing is drawn white on
            ' the page.
            If PF_IX(i).L_COL = &HFFFFFF Or PF_IX(i).L_COL = &HFEFEFE Then
                PF_IX(i).L_COL = 0
            End If
            If PF_IX(i).F_COL = &HFFFFFF Or PF_IX(i).F_COL = &HFEFEFE Then
                PF_IX(i).F_COL = 0
            End If
        Next i
        PF_IX(1).KASI = 0
        ' Layer 272 uses the fill colour of the L_ZOK 2 layer; layer 289 holds the label
        ' backgrounds.
        PF_IX(272).flg = 1
        PF_IX(272).F_COL = L
        PF_IX(272).LNO = 272

        PF_IX(289).flg = 1
        PF_IX(289).KASI = 0
        PF_IX(289).L_COL = 8421504
        PF_IX(289).LNO = 289
        DoReDim(PB_IX, 1, False)
        PB_IX(0).flg = 1
        PB_IX(0).SP(0) = 2
        PB_IX(0).EP(0) = 0
        PB_IX(1).flg = 1
        PB_IX(1).SP(0) = 1
        PB_IX(1).EP(0) = 1

        ' Klay(3) gets the code of the typ 0 entry with the smallest R(0) across the whole table;
        ' SUB01 uses it for the centre mark.
        MinDC = 9999

        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).typ = 0 Then
                If DC_TBL(i).R(0) < MinDC Then
                    Klay(3) = DC_TBL(i).cd
                    MinDC = DC_TBL(i).R(0)
                End If
            End If
        Next i

        ' Sets the cells across and down, the cell width, the picture height and the title strip
        ' height for each table (ptr 0 to 2), with a denser grid for the second OptA4A3 choice.
        If OptA4A3(0).Checked = True Then
            CNT_H(0) = 2
            CNT_V(0) = 4
            pWth(0) = cWth24
            pHgtP(0) = cHgt24P
            pHgtT(0) = 5
            CNT_H(1) = 3
            CNT_V(1) = 6
            pWth(1) = cWth36
            pHgtP(1) = 40
            pHgtT(1) = 5
            CNT_H(2) = 1
            CNT_V(2) = 6
            pWth(2) = cWth16
            pHgtP(2) = 40
            pHgtT(2) = 5

        Else
            CNT_H(0) = 3
            CNT_V(0) = 5
            pWth(0) = cWth24
            pHgtP(0) = cHgt24P
            pHgtT(0) = 5

            CNT_H(1) = 4
            CNT_V(1) = 8
            pWth(1) = cWth36
            pHgtP(1) = 40
            pHgtT(1) = 5
            CNT_H(2) = 2
            CNT_V(2) = 8
            pWth(2) = 132
            pHgtP(2) = 40
            pHgtT(2) = 5

        End If

        If OptA4A3(0).Checked = True Then
            Printer.CurrentX = 145
        Else
            Printer.CurrentX = 230
        End If
        Printer.CurrentY = 9
        Ks = ResourcesGetString(2507) & " X      " & ResourcesGetString(6459) & " +"

        Printer.DrawString(Ks)

        ' RN starts from Pr_Cnt. Each of ch, CV and SW starts at 0, so the first SUB01 call draws
        ' the grid.
        RN = Pr_Cnt
        ptr = 0
        ch = 0
        CV = 0
        SW = 0

        ' N1, N2 and N3 are not set here, so each pass continues from the value already held in
        ' them.
        Do Until N1 > PTN24(0).TBL_No
            FILE_LYOUT.BFIX = BF_IX(PTN24(N1).TBL_No)
            If FILE_LYOUT.BFIX.flg = 1 Then
                If FILE_LYOUT.BFIX.SP(tcd) <> FILE_LYOUT.BFIX.EP(tcd) Then
                    SW4 = 0
                    ' A copy of the counter is passed, so the ByRef parameter cannot move the
                    ' loop.
                    L1 = N1
                    SUB01(tcd, Klay, ch, CV, CNT_H, CNT_V, ptr, SW, pWth, pHgtP, pHgtT, WW, L1, MinLP)
                    If Printer.NextPage = True Then Exit Sub
                End If
                ' True is -1, so this sets RN to 1 when it was -1 and to 0 otherwise.
                RN = -(RN = -1) 'for 2 ;min

            End If
            N1 = N1 + 1
        Loop

        ' Resetting ch and CV puts this table's first part on the first-cell path in SUB01, while
        ' SW stays as the previous pass left it.
        ptr = 1
        ch = 0
        CV = 0
        Do Until N2 > PTN36(0).TBL_No
            FILE_LYOUT.BFIX = BF_IX(PTN36(N2).TBL_No)
            If FILE_LYOUT.BFIX.flg = 1 Then
                If FILE_LYOUT.BFIX.SP(tcd) <> FILE_LYOUT.BFIX.EP(tcd) Then
                    SW4 = 0
                    L2 = N2
                    SUB01(tcd, Klay, ch, CV, CNT_H, CNT_V, ptr, SW, pWth, pHgtP, pHgtT, WW, L2, MinLP)
                    If Printer.NextPage = True Then Exit Sub
                End If
                RN = RN - 1 'for 2 ;min

            End If
            N2 = N2 + 1
        Loop

        ptr = 2
        ch = 0
        CV = 0
        Do Until N3 > PTN16(0).TBL_No
            FILE_LYOUT.BFIX = BF_IX(PTN16(N3).TBL_No)
            If FILE_LYOUT.BFIX.flg = 1 Then
                If FILE_LYOUT.BFIX.SP(tcd) <> FILE_LYOUT.BFIX.EP(tcd) Then
                    SW4 = 0
                    L2 = N3
                    SUB01(tcd, Klay, ch, CV, CNT_H, CNT_V, ptr, SW, pWth, pHgtP, pHgtT, WW, L2, MinLP)
                    If Printer.NextPage = True Then Exit Sub
                End If
                RN = RN - 1 'for 2 ;min

            End If
            N3 = N3 + 1
        Loop

        Exit Sub
PrintPartsMatrix_Err:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "PrintPartsMatrix")
        Resume Next

    End Sub

End Class
