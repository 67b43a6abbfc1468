' Re-places one component entry of the active board file at a new position and angle by appending
' a transformed copy of its records as a new entry. Four arrays are copied out of the board file,
' edited locally and written back together at the end. Entry 0 of the index array acts as a header
' holding the next free index slot and the next free data position. For each of the two sides,
' live records are appended after the current data end. Records on side tp get rotated coordinates
' matched against a lookup range or logged into CmpPad. Pix returns the new entry's index.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    '部品データ
    '--- P-CAN_0215 再入力後の座標データをランドに振る

    '部品変更
    Private Sub PkgChg(ByRef Pix As Double, ByVal px As Double, ByVal py As Double, ByVal ang As Double, ByVal tp As Short, ByVal CDIndex As Integer)
        Dim k As Short
        Dim n As Short
        Dim CInf As BFIndex
        Dim x0, y0 As Double
        Dim CS, SN As Double
        Dim ff As Single
        Dim SI, EI As Integer
        Dim M, pM As Integer
        Dim MM As Integer
        Dim TFIX() As TFIndex
        Dim TFDTArray() As TFDATA
        Dim LayCupDT() As TFDATA
        Dim LayCupIX() As BFIndex

        On Error GoTo ErrorHandler

        TFIX = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.ToArray()
        TFDTArray = DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ToArray()
        LayCupIX = DataSetLibrary.DataSet.ActiveBoardFile().Bfix.ToArray()
        LayCupDT = DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.ToArray()

        ' CInf starts as a copy of the old entry and becomes the template for the new entry, whose
        ' SP and EP ranges are overwritten in the side loop.
        CInf = LayCupIX(Pix)

        ' SI is the header's next free index slot and will receive the new entry, so DoReDim makes
        ' room for it first.
        SI = LayCupIX(0).SP(0)
        DoReDim(LayCupIX, SI + 1, True)
        EI = LayCupIX(0).EP(0)
        ' MM tracks the allocated size of LayCupDT and grows in steps of 1000 whenever EI reaches
        ' it.
        MM = LayCupDT.Count
        '部品情報の更新
        If CDIndex >= 0 Then
            ' tp selects the source table, 0 for CmpData and anything else for CmpData2.
            If tp = 0 Then
                CInf.h = CmpData(CDIndex).Hgt
                CInf.S_NM_String = CmpData(CDIndex).PN
            Else
                CInf.h = CmpData2(CDIndex).Hgt
                CInf.S_NM_String = CmpData2(CDIndex).PN
            End If

            LayCupIX(Pix) = CInf
        End If


        CS = Math.Cos(ang)
        SN = Math.Sin(ang)
        'pMは部品の入力番号。SIは部品面情報の先頭、EIは部品面情報終端
        '部品面、半田面入力後の処理
        For n = 0 To 1
            ' The new side range begins at the current data end, so the old records stay where
            ' they are and the copies are appended after them.
            CInf.SP(n) = EI
            pM = LayCupIX(Pix).SP(n)    ':pMの初期値は部品情報の先頭
            For M = pM To LayCupIX(Pix).EP(n) - 1
                BTFDT = LayCupDT(M)
                ' Only records with flg = 1 are copied, and all others are dropped from the new
                ' entry.
                If BTFDT.flg = 1 Then
                    ' Records on the side other than tp are copied without transformation.
                    If tp <> n Then
                        If EI >= MM Then
                            MM = MM + 1000
                            DoReDim(LayCupDT, MM, True)
                        End If
                        LayCupDT(EI) = BTFDT
                        EI = EI + 1
                    Else
                        If BTFDT.typ = 13 Then
                            'O-001　書き込んだ新しい部品が回路番号のとき、
                            '部品データの回路番号も変更する処理を追加

                            x0 = BTFDT.R(0) * CS - BTFDT.R(1) * SN + px
                            ' Example with R = (1, 0), ang = π/2, px = 10, py = 5: CS = 0 and SN =
                            ' 1, so x0 = 10 and y0 = 6.
                            y0 = BTFDT.R(0) * SN + BTFDT.R(1) * CS + py
                            ' The first live entry in this range lying within 0.001 of (x0, y0) on
                            ' both axes supplies DCD, R(3) and R(4).
                            For ff = TFIX(272).SP To TFIX(272).EP
                                TFDT = TFDTArray(ff)
                                If TFDT.flg = 0 Then GoTo NextStop
                                If TFDT.IID = 9 Then
                                    ' An IID 9 entry holds in R(0) the index the scan jumps to;
                                    ' Next undoes the -1.
                                    ff = TFDT.R(0) - 1
                                    GoTo NextStop
                                End If
                                If Math.Abs(TFDT.R(0) - x0) < 0.001 And Math.Abs(TFDT.R(1) - y0) < 0.001 Then
                                    BTFDT.DCD = TFDT.DCD
                                    BTFDT.R(3) = TFDT.R(3)
                                    BTFDT.R(4) = TFDT.R(4)
                                    ' Clearing flg consumes the matched entry so a later record
                                    ' cannot match it again, and the next line stores the change
                                    ' back.
                                    TFDT.flg = 0
                                    TFDTArray(ff) = TFDT
                                    x0 = BTFDT.R(0)
                                    y0 = BTFDT.R(1)
                                    ' If no entry matches, the scan ends and the record still
                                    ' reaches WRIT with its fields unchanged.
                                    GoTo WRIT
                                End If
NextStop:
                            Next
                        ElseIf BTFDT.typ = 2 Or BTFDT.typ = 14 Then
                            '--- P-CAN_0215 再入力後の座標データをランドに振る
                            x0 = BTFDT.R(0) * CS - BTFDT.R(1) * SN + px
                            y0 = BTFDT.R(0) * SN + BTFDT.R(1) * CS + py
                            ' CmpPad grows by 100 slots when CmpPadCnt reaches CmpPadMax.
                            If CmpPadCnt >= CmpPadMax Then
                                CmpPadMax = CmpPadMax + 100
                                ReDim Preserve CmpPad(CmpPadMax)
                            End If
                            With CmpPad(CmpPadCnt)
                                ' SI is the slot the new entry will occupy, the same value later
                                ' returned through Pix.
                                .Pix = SI
                                .px = px
                                .py = py
                                .x = x0
                                .y = y0
                                .ang = ang
                                .Pno = BTFDT.R(7)
                                WW1(0).Initialize()
                                GETFIELD_TFDT(BTFDT, WW1(0))
                                .Name = WW1(0).c_String
                                .tp = tp
                            End With
                            CmpPadCnt = CmpPadCnt + 1
                        End If
WRIT:
                        If CDIndex >= 0 Then
                            ' A height is applied only when table data was loaded and it is
                            ' positive, and only into R(7) of record types 1, 3, 9 and 10.
                            If CInf.h > 0 Then
                                If BTFDT.typ = 3 Or BTFDT.typ = 1 Or BTFDT.typ = 10 Or BTFDT.typ = 9 Then
                                    BTFDT.R(7) = CInf.h
                                End If
                            End If
                        End If

                        If EI >= MM Then
                            MM = MM + 1000
                            DoReDim(LayCupDT, MM, True)
                        End If
                        LayCupDT(EI) = BTFDT
                        EI = EI + 1
                    End If
                End If
            Next M
            ' EP(n) is exclusive, one past the last record appended for this side.
            CInf.EP(n) = EI
        Next n
        '部品面、半田面の処理終了

        Pix = SI

        CInf.flg = 0
        CInf.HFLG = 1

        ' Advancing both header counters reserves the data range and the index slot just used.
        LayCupIX(0).EP(0) = EI
        LayCupIX(SI) = CInf
        SI = SI + 1
        LayCupIX(0).SP(0) = SI

        CInf = LayCupIX(0)
        CInf.B_NO = k
        LayCupIX(0) = CInf

        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.FromArray(TFIX)
        DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.FromArray(TFDTArray)
        DataSetLibrary.DataSet.ActiveBoardFile().Bfix.FromArray(LayCupIX)
        DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.FromArray(LayCupDT)
        Exit Sub
ErrorHandler:
        ' Any runtime error skips only the failing statement, so the routine continues and can
        ' still write back partly updated arrays.
        Resume Next
    End Sub

End Class
