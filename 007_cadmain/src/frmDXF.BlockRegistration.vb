' Builds the block definitions read from a DXF file into shared tables: each named block gets a
' SunList entry that spans a range of rows in the SunData record table, and text strings are kept
' separately in SunStr. BlockInit resets these tables, DxfInsert fills one IstSet column from the
' group code pairs of an INSERT entity as they are read, and BlockReg turns the coordinate arrays
' already filled for the current block into typed SunData rows. BlockDtChk is called before rows
' are written and grows SunData in steps of 100. Inserts that name a block not yet registered are
' queued in YSunName/YSunIdx, and BlockReg rewrites each queued value to the SunData row of that
' insert. Errors set ErrId to -1 and ModId to 212 or 214.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------------------
    ' Ã“≤Ÿ˙Ø°¿∞ºÆ›
    '
    ' ‘Ó€ ∞Ÿ  ﬁÕﬁÿ∞ : …ﬁŸÿº≠›ÃﬂŸ∞ΩΩ√“
    '---------------------------------------------------------------------------------------
    Private Sub BlockReg()
        ' Appends the block named SunName to SunList and writes SunData rows in a fixed order:
        ' SunPtPos (code 5), LineSet (0), ArcDt (1 or 2), SdPos (3), BlkTxt (4), IstSet (7), then
        ' polylines (1, 2 or 6) when InChk0 is checked. Column 0 holds the code and the other
        ' columns depend on it. When BlkId is 0 every stored X and Y is shifted by -BlkX and
        ' -BlkY, so a point at (15, 8) with BlkX 10 and BlkY 3 is stored as (5, 5).
        Dim idx As Integer
        Dim pn As Integer
        Dim strCol As Integer
        Dim LWnum As Integer
        Dim ary1(1) As Double
        Dim ary2(1) As Double
        Dim BlkTx As Double
        Dim BlkTy As Double
        Dim BlkTr As Double
        Dim BlkTl As Double
        Dim BlkTs As Double
        Dim A As Integer

        ' With Resume Next in the handler, a failing statement sets the error flags and execution
        ' continues with the next statement, so one bad item does not stop the block from being
        ' registered.
        On Error GoTo SkipPoint

        ' Without a name nothing is registered and no counter changes.
        If Len(SunName) = 0 Then Exit Sub
        ' MODEL_SPACE §- PAPER_SPACE§ÀÕŸ÷’Ø≤§æ
        If InStr(SunName, "MODEL_SPACE") > 0 Then Exit Sub
        If InStr(SunName, "PAPER_SPACE") > 0 Then Exit Sub

        ' ÷’Ø≤≈∞ºÆ›ÃﬂŸ∞ΩΩ √◊ÿ≥
        ' ----------------------------------------------------------
        If SunCnt > SunMax Then
            SunMax = SunMax + 100
            ReDim Preserve SunList(SunMax)
        End If
        SunList(SunCnt).Name = SunName
        ' SunSP is the first SunData row of this block; SunEP is set at the end, so the block owns
        ' rows SunSP..SunEP inclusive.
        SunList(SunCnt).SunSP = SunDtCnt

        ' ∂◊ØΩ∞ºÆ›¿≈±≈›◊
        '-----------------------------------------------
        If SunPtCnt >= 0 Then
            For idx = 0 To SunPtCnt
                ' BlockDtChk runs before the write so that row SunDtCnt exists in SunData.
                BlockDtChk()
                SunData(0, SunDtCnt) = 5
                SunData(1, SunDtCnt) = SunPtPos(0, idx)
                SunData(2, SunDtCnt) = SunPtPos(1, idx)
                If BlkId = 0 Then
                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                End If
                SunDtCnt = SunDtCnt + 1
            Next
        End If

        ' €Æ≥¿≈±≈›◊
        '-----------------------------------------------
        If LCNT > 0 Then
            For idx = 0 To LCNT - 1
                BlockDtChk()
                SunData(0, SunDtCnt) = 0
                SunData(1, SunDtCnt) = LineSet(0, idx)
                SunData(2, SunDtCnt) = LineSet(1, idx)
                SunData(3, SunDtCnt) = LineSet(2, idx)
                SunData(4, SunDtCnt) = LineSet(3, idx)
                If BlkId = 0 Then
                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                    SunData(3, SunDtCnt) = SunData(3, SunDtCnt) - BlkX
                    SunData(4, SunDtCnt) = SunData(4, SunDtCnt) - BlkY
                End If
                SunDtCnt = SunDtCnt + 1
            Next
        End If

        ' ±øíΩˆ›¿≈±≈›◊
        '-----------------------------------------------
        If ArcCnt >= 0 Then
            For idx = 0 To ArcCnt
                ' Equal values in ArcDt rows 3 and 4 give a code 1 row with only centre and column
                ' 3; otherwise a code 2 row also keeps both values in columns 4 and 5.
                If ArcDt(3, idx) = ArcDt(4, idx) Then
                    SunData(0, SunDtCnt) = 1
                Else
                    SunData(0, SunDtCnt) = 2
                End If
                BlockDtChk()
                SunData(1, SunDtCnt) = ArcDt(0, idx)
                SunData(2, SunDtCnt) = ArcDt(1, idx)
                If BlkId = 0 Then
                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                End If
                SunData(3, SunDtCnt) = ArcDt(2, idx)
                If SunData(0, SunDtCnt) = 2 Then
                    SunData(4, SunDtCnt) = ArcDt(3, idx)
                    SunData(5, SunDtCnt) = ArcDt(4, idx)
                End If
                SunDtCnt = SunDtCnt + 1
            Next
        End If

        ' ¿≤º›¿≈±≈›◊
        '-----------------------------------------------
        If SDcnt > 0 Then
            strCol = 0
            For idx = 0 To SDcnt - 1
                ' For the second and third point of a group, the current point first ends the row
                ' opened by the previous point and SunDtCnt moves on. Example: idx 0 opens row r
                ' at p0; idx 1 ends r at p1 and opens r+1 at p1; idx 2 ends r+1 at p2, then opens
                ' r+2 at p2.
                If idx Mod 3 <> 0 Then
                    SunData(3, SunDtCnt) = SdPos(0, idx)
                    SunData(4, SunDtCnt) = SdPos(1, idx)
                    If BlkId = 0 Then
                        SunData(3, SunDtCnt) = SunData(3, SunDtCnt) - BlkX
                        SunData(4, SunDtCnt) = SunData(4, SunDtCnt) - BlkY
                    End If
                    SunDtCnt = SunDtCnt + 1
                    BlockDtChk()
                End If
                SunData(0, SunDtCnt) = 3
                SunData(1, SunDtCnt) = SdPos(0, idx)
                SunData(2, SunDtCnt) = SdPos(1, idx)
                If BlkId = 0 Then
                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                End If
                ' The third point also ends its own row at the group's first point, idx - 2. Only
                ' complete triples leave SunDtCnt past all their rows; the open row of a trailing
                ' partial group is not counted.
                If (idx Mod 3) = 2 Then
                    SunData(3, SunDtCnt) = SdPos(0, idx - 2)
                    SunData(4, SunDtCnt) = SdPos(1, idx - 2)
                    If BlkId = 0 Then
                        SunData(3, SunDtCnt) = SunData(3, SunDtCnt) - BlkX
                        SunData(4, SunDtCnt) = SunData(4, SunDtCnt) - BlkY
                    End If
                    SunDtCnt = SunDtCnt + 1
                    BlockDtChk()
                End If
            Next
        End If

        ' §∆≥∞¿≈±≈›◊
        '-----------------------------------------------
        For idx = 0 To BlkTxtCnt
            BlockDtChk()
            SunData(0, SunDtCnt) = 4
            SunData(1, SunDtCnt) = BlkTxtPos(0, idx)
            SunData(2, SunDtCnt) = BlkTxtPos(1, idx)
            If BlkId = 0 Then
                SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
            End If
            SunData(3, SunDtCnt) = BlkTxtPos(2, idx)

            ' §∆≥∞¿÷™Ÿ
            If SunStrCnt >= SunStrMax Then
                SunStrMax = SunStrMax + 100
                ReDim Preserve SunStr(SunStrMax)
            End If
            SunStr(SunStrCnt) = BlkTxt(idx)
            ' ----------------------

            SunStrCnt = SunStrCnt + 1
            ' SunStrCnt was just incremented, so SunStrCnt - 1 is the slot written above.
            SunData(4, SunDtCnt) = SunStrCnt - 1
            SunData(5, SunDtCnt) = BlkTxtPos(3, idx)
            SunData(6, SunDtCnt) = BlkTxtPos(4, idx)
            SunData(7, SunDtCnt) = BlkTxtPos(5, idx)
            SunDtCnt = SunDtCnt + 1
        Next

        ' øŸ·››Ø≥¿≈±≈›◊
        '-------------------------------
        For idx = 0 To IstCnt
            BlockDtChk()
            SunData(0, SunDtCnt) = 7
            For strCol = 0 To 9
                SunData(strCol + 1, SunDtCnt) = IstSet(strCol, idx)
                ' ∞ÿ¿≈±÷Ÿ
                If strCol = 0 And SunData(strCol + 1, SunDtCnt) < 0 Then
                    For pn = 0 To YSunCnt - 1
                        If YSunIdx(pn) = idx * -1 Then
                            YSunIdx(pn) = SunDtCnt
                            Exit For
                        End If
                    Next
                End If
                ' ’ÿ∏¿≈±÷ŸΩÚﬂ›»∞
                If strCol = 1 And BlkId = 0 Then SunData(strCol + 1, SunDtCnt) = SunData(strCol + 1, SunDtCnt) - BlkX
                If strCol = 2 And BlkId = 0 Then SunData(strCol + 1, SunDtCnt) = SunData(strCol + 1, SunDtCnt) - BlkY
            Next
            SunDtCnt = SunDtCnt + 1
        Next

        ' LWCnt(0) holds the number of polylines and LWCnt(1..n) their vertex counts, with all
        ' vertices packed one after another in PolyLineSet.
        If InChk0.Checked = True Then
            ' §∞¿Ÿà±¿≈±≈›◊
            '----------------------------------
            For idx = 1 To LWCnt(0)
                If LWCnt(idx) > 0 Then
                    ' strCol becomes the first PolyLineSet column of polyline idx by summing the
                    ' earlier vertex counts; counts 3 and 4 for polylines 1 and 2 put polyline 3
                    ' at column 7.
                    strCol = 0
                    For pn = 1 To idx - 1
                        strCol = strCol + LWCnt(pn)
                    Next
                    ' A two-vertex polyline that passes this test, with both row-2 values
                    ' positive, becomes a single code 1 row built by DxfTPos from its first
                    ' segment: centre in columns 1-2 and BlkTr in column 3.
                    If LWCnt(idx) = 2 Then
                        If PolyLineSet(0, strCol) = PolyLineSet(0, strCol + 2) And _
                            PolyLineSet(1, strCol) = PolyLineSet(1, strCol + 2) And _
                            PolyLineSet(2, strCol) > 0 And _
                            PolyLineSet(2, strCol + 1) > 0 Then
                            BlockDtChk()
                            SunData(0, SunDtCnt) = 1
                            LWnum = DxfTPos(PolyLineSet(0, strCol), PolyLineSet(1, strCol), _
                                PolyLineSet(0, strCol + 1), PolyLineSet(1, strCol + 1), _
                                PolyLineSet(2, strCol), ary1, ary2, BlkTx, BlkTy, BlkTr, BlkTl, BlkTs)
                            ' A negative DxfTPos result sets the error flags and jumps past the
                            ' row without advancing SunDtCnt, so the partly written row is
                            ' overwritten by the next one.
                            If LWnum < 0 Then ErrId = -1 : ModId = 212 : GoTo SkipCircle
                            SunData(1, SunDtCnt) = BlkTx
                            SunData(2, SunDtCnt) = BlkTy
                            If BlkId = 0 Then
                                SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                            End If
                            SunData(3, SunDtCnt) = BlkTr
                            SunDtCnt = SunDtCnt + 1
SkipCircle:
                        End If
                    Else
                        ' When PolyLineCnt is 1, only the first segment is used, and only if its
                        ' row-2 value is positive; it becomes one code 2 row.
                        If PolyLineCnt = 1 Then

                            If PolyLineSet(2, strCol) > 0 Then
                                LWnum = DxfTPos(PolyLineSet(0, strCol), PolyLineSet(1, strCol), _
                                    PolyLineSet(0, strCol + 1), PolyLineSet(1, strCol + 1), _
                                    PolyLineSet(2, strCol), ary1, ary2, BlkTx, BlkTy, BlkTr, BlkTl, BlkTs)
                                If LWnum < 0 Then
                                    ErrId = -1 : ModId = 212 : GoTo SkipArc
                                End If
                                SunData(0, SunDtCnt) = 2
                                SunData(1, SunDtCnt) = BlkTx
                                SunData(2, SunDtCnt) = BlkTy
                                If BlkId = 0 Then
                                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                                End If
                                SunData(3, SunDtCnt) = BlkTr
                                ' Columns 4 and 5 always receive the smaller and then the larger
                                ' of BlkTl and BlkTs.
                                If BlkTl < BlkTs Then
                                    SunData(4, SunDtCnt) = BlkTl
                                    SunData(5, SunDtCnt) = BlkTs
                                Else
                                    SunData(4, SunDtCnt) = BlkTs
                                    SunData(5, SunDtCnt) = BlkTl
                                End If
                                SunDtCnt = SunDtCnt + 1
SkipArc:
                            End If

                        Else
                            ' Every vertex becomes a code 6 row whose column 4 marks its role: 0
                            ' for the first vertex, which also stores PolyLineFlg in column 5; 1
                            ' for later rows; 2 for the row that ends the polyline.
                            For pn = strCol To strCol + LWCnt(idx) - 1
                                BlockDtChk()
                                SunData(0, SunDtCnt) = 6
                                If pn = strCol Then
                                    SunData(4, SunDtCnt) = 0
                                    SunData(5, SunDtCnt) = PolyLineFlg(idx)
                                Else
                                    SunData(4, SunDtCnt) = 1
                                End If
                                SunData(1, SunDtCnt) = PolyLineSet(0, pn)
                                SunData(2, SunDtCnt) = PolyLineSet(1, pn)
                                If BlkId = 0 Then
                                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                                End If
                                SunDtCnt = SunDtCnt + 1
                                ' A segment with a nonzero row-2 value gets extra rows from
                                ' DxfTPos. This covers every segment but the last, and also the
                                ' last when PolyLineFlg is 1, in which case the segment runs from
                                ' the last vertex back to the first.
                                If PolyLineSet(2, pn) <> 0 And _
                                    ((pn < strCol + LWCnt(idx) - 1) Or _
                                     (pn = strCol + LWCnt(idx) - 1 And PolyLineFlg(idx) = 1)) Then
                                    If pn < strCol + LWCnt(idx) - 1 Then
                                        LWnum = DxfTPos(PolyLineSet(0, pn), PolyLineSet(1, pn), _
                                            PolyLineSet(0, pn + 1), PolyLineSet(1, pn + 1), _
                                            PolyLineSet(2, pn), ary1, ary2, BlkTx, BlkTy, BlkTr, BlkTl, BlkTs)
                                    Else
                                        LWnum = DxfTPos(PolyLineSet(0, pn), PolyLineSet(1, pn), _
                                            PolyLineSet(0, strCol), PolyLineSet(1, strCol), _
                                            PolyLineSet(2, pn), ary1, ary2, BlkTx, BlkTy, BlkTr, BlkTl, BlkTs)
                                    End If
                                    ' DxfTPos returning 0 gives one intermediate point and a
                                    ' positive value gives two (indexes 0 and 1 of ary1/ary2).
                                    ' Each becomes a code 6 continuation row with BlkTr in column
                                    ' 3. A negative result adds no row and only sets the error
                                    ' flags.
                                    If LWnum = 0 Then
                                        SunData(0, SunDtCnt) = 6
                                        SunData(4, SunDtCnt) = 1
                                        SunData(1, SunDtCnt) = ary1(0)
                                        SunData(2, SunDtCnt) = ary2(0)
                                        If BlkId = 0 Then
                                            SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                            SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                                        End If
                                        SunData(3, SunDtCnt) = BlkTr
                                        SunDtCnt = SunDtCnt + 1
                                    ElseIf LWnum > 0 Then
                                        For A = 0 To 1
                                            SunData(0, SunDtCnt) = 6
                                            SunData(4, SunDtCnt) = 1
                                            SunData(1, SunDtCnt) = ary1(A)
                                            SunData(2, SunDtCnt) = ary2(A)
                                            If BlkId = 0 Then
                                                SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                                SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                                            End If
                                            SunData(3, SunDtCnt) = BlkTr
                                            SunDtCnt = SunDtCnt + 1
                                            ' Growth is checked between the two rows; the check
                                            ' before the next vertex row covers the second.
                                            If A = 0 Then BlockDtChk()
                                        Next
                                    ElseIf LWnum < 0 Then
                                        ErrId = -1 : ModId = 212
                                    End If
                                End If
                            Next

                            ' With PolyLineFlg 1 the first vertex is repeated as the ending row
                            ' (column 3 zero, column 4 set to 2); otherwise the last row already
                            ' written is marked as the end.
                            If PolyLineFlg(idx) = 1 Then
                                BlockDtChk()
                                SunData(0, SunDtCnt) = 6
                                SunData(1, SunDtCnt) = PolyLineSet(0, strCol)
                                SunData(2, SunDtCnt) = PolyLineSet(1, strCol)
                                If BlkId = 0 Then
                                    SunData(1, SunDtCnt) = SunData(1, SunDtCnt) - BlkX
                                    SunData(2, SunDtCnt) = SunData(2, SunDtCnt) - BlkY
                                End If
                                SunData(3, SunDtCnt) = 0
                                SunData(4, SunDtCnt) = 2
                                SunDtCnt = SunDtCnt + 1
                            Else
                                SunData(4, SunDtCnt - 1) = 2
                            End If

                        End If
                    End If
                End If
            Next
        End If
        ' SunEP is inclusive, so a block that added no rows ends with SunEP = SunSP - 1.
        SunList(SunCnt).SunEP = SunDtCnt - 1

        SunCnt = SunCnt + 1

        Exit Sub
SkipPoint:
        ErrId = -1
        ModId = 212
        Resume Next
    End Sub

    ''' <summary>
    ''' Resets the block tables to empty, each with room for indexes 0..100 and SunData with 11
    ''' columns. It must run before BlockReg, which only grows these arrays with ReDim Preserve.
    ''' Clearing SunName also makes BlockReg exit until a new name is set.
    ''' </summary>
    Private Sub BlockInit()
        ' Block ªÛ≤Ë
        '-------------------------------------

        SunName = ""
        SunCnt = 0
        SunMax = 100
        ReDim SunList(SunMax)
        SunDtCnt = 0
        SunDtMax = 100
        ReDim SunData(10, SunDtMax)

        SunStrCnt = 0
        SunStrMax = 100
        ReDim SunStr(SunStrMax)
    End Sub

    '-----------------------------------------------------------------------
    ' Block ∞ºÆ›¿≈±÷Ÿ
    '-----------------------------------------------------------------------
    Private Sub BlockDtChk()
        ' SunData rows run 0..SunDtMax, so growth by 100 rows happens once the next row index
        ' reaches SunDtMax. Only the last dimension changes, which ReDim Preserve allows, so the
        ' 11 columns stay fixed.
        If SunDtCnt >= SunDtMax Then
            SunDtMax = SunDtMax + 100
            ReDim Preserve SunData(10, SunDtMax)
        End If
    End Sub

    '--------------------------------------------------------------------------
    ' øŸ·››Ø≥æ≥
    '--------------------------------------------------------------------------
    Private Sub DxfInsert()
        ' Stores one group code pair of an INSERT entity in column IstCnt of IstSet, with the code
        ' in Buff(0) and the value in Buff(1). IstCnt must point at the current insert while its
        ' pairs are read; unlisted codes are ignored, and nothing is stored while SkipId is
        ' positive.
        Dim A As Integer

        On Error GoTo SkipPoint

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            ' Group 2 names the block; row 0 gets its SunList index, or -1 when no block of that
            ' name is registered yet.
            Case "2"                ' Ø°¿∞Ÿ§
                ' Ÿ◊ÿ≥
                IstSet(0, IstCnt) = -1
                For A = 0 To SunCnt - 1
                    If Buff(1) = SunList(A).Name Then
                        IstSet(0, IstCnt) = A
                        Exit For
                    End If
                Next
                ' ÷’Ø≤º©—°ÃﬂŸ∞ΩΩ
                If IstSet(0, IstCnt) < 0 Then
                    ReDim Preserve YSunName(YSunCnt)
                    ReDim Preserve YSunIdx(YSunCnt)
                    YSunName(YSunCnt) = Buff(1)
                    YSunIdx(YSunCnt) = -IstCnt
                    YSunCnt = YSunCnt + 1
                End If

            ' Per the DXF INSERT group codes: 10 and 20 give the insertion point, 50 the rotation,
            ' 41 and 42 the scales, 70 and 71 the column and row counts, and 44 and 45 the
            ' spacings.
            Case "10"               ' X≤
                IstSet(1, IstCnt) = Buff(1)

            Case "20"               ' Y≤
                IstSet(2, IstCnt) = Buff(1)

            Case "50"               ' Ω∞∏ÿ¿Ω¬Ô
                IstSet(3, IstCnt) = Buff(1)

            Case "41"               ' X√–≤‚
                IstSet(4, IstCnt) = Buff(1)

            Case "42"               ' Y√–≤‚
                IstSet(5, IstCnt) = Buff(1)
                ' €≥¿ Ì’‚∞
                If Math.Abs(IstSet(4, IstCnt)) - Math.Abs(IstSet(5, IstCnt)) > 0 Then
                    If IstSet(4, IstCnt) * IstSet(5, IstCnt) > 0 Then
                        IstSet(5, IstCnt) = IstSet(4, IstCnt)
                    Else
                        IstSet(5, IstCnt) = IstSet(4, IstCnt) * -1
                    End If
                End If

            Case "70"               ' ¡ÿÀÊ
                IstSet(6, IstCnt) = Buff(1)

            Case "71"               ' Õª
                IstSet(7, IstCnt) = Buff(1)

            Case "44"               ' ∑◊›ÿ§
                IstSet(8, IstCnt) = Buff(1)

            Case "45"               ' £ÌΩ∞≤‚
                IstSet(9, IstCnt) = Buff(1)

            Case Else
                Exit Sub

        End Select
        Exit Sub

' An error here sets the flags with ModId 214 and leaves the sub without resuming, so that pair is
' not stored.
SkipPoint:
        ErrId = -1
        ModId = 214


    End Sub

End Class
