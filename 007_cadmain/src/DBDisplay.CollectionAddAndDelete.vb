' Builds drawable items for the display collection and adds or removes them in the shared item
' list, which every add and delete routine here reads or changes. Most adders construct one item
' from coordinates, an OLE colour and a width and append it; AddBlock and AddPoint first look for
' an equal item through DelCheck, which relies on each item's EqualItem override. Deleters
' repeatedly find a match by type or ID, remove it and search again until none is left. Vcc, Gnd,
' NC and PS markers go into single holder objects that are created on first use, and holes go into
' itemHole. The nested item classes define equality and draw themselves through work_dw.Disp.
Imports Common
Imports Common.CommonModule
Imports Common.DispParam
Imports Common.TFDATA_MODULE
Imports Common.RP0_TBL_MODULE
Imports Common.Structures_MODULE
Imports Common.VecTbl_MODULE
Imports Common.TRecTbl
Imports Common.RatsNest_MODULE
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class DBDisplay
    Partial Public Class DispCollection

        ''' <summary>
        ''' Builds one DispErr per record in wrec(0..ct-1) by walking TF_DT from the record's bsr
        ''' index toward ber. Reaching ber ends the walk before that entry is read, so the range is
        ''' bsr up to but not including ber.
        ''' </summary>
        Public Sub AddErr(ByVal wrec() As RecTbl, ByVal ct As Integer)
            For i As Integer = 0 To ct - 1
                Dim err As New DispErr
                Dim errPen As Pen
                Dim j As Integer
                Dim x, y, h As Single
                Dim fc As Short

                ' j is the cursor through TF_DT and is moved by link jumps, by advancing one
                ' entry, or by ending the walk.
                j = CInt(wrec(i).bsr)
                Do
                    If j = wrec(i).ber Then
                        Exit Do
                    Else
                        ' An entry whose IID is 9 is a link: its R0 holds the TF_DT index to jump
                        ' to, and nothing is drawn for it.
                        Select Case TF_DT(j).IID
                            Case 9
                                j = CInt(TF_DT(j).R0)
                            Case Else
                                Select Case TF_DT(j).typ
                                    Case 1
                                        ' A type 1 entry gives a segment from (R0, R1) to (R2,
                                        ' R3), and both endpoints are added to the error's point
                                        ' list.
                                        err.AddPoint(New PointF(CSng(TF_DT(j).R0), CSng(TF_DT(j).R1)))
                                        err.AddPoint(New PointF(CSng(TF_DT(j).R2), CSng(TF_DT(j).R3)))
                                        ' Only the record's first entry sets the pen and the
                                        ' width, taken from its D-code size. A walk that begins
                                        ' with a link jump never passes this test, so it sets no
                                        ' parameters here.
                                        If j = wrec(i).bsr Then
                                            errPen = (New Pen(Color.Yellow, 1))
                                            errPen.Brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Trellis, Color.Yellow, Color.White)
                                            err.SetParam(GetDcode_Size(TF_DT(j).DCD), DispType.DispTrk, errPen)
                                        End If
                                    Case 9
                                        ' A type 9 entry abandons the whole record: Continue For
                                        ' skips item.Add, so no DispErr is kept for this wrec
                                        ' element.
                                        Continue For
                                    Case 13
                                        ' A type 13 entry is a single aperture point. It sets the
                                        ' aperture width and ends the walk at once, without
                                        ' checking RID.
                                        err.AddPoint(New PointF(CSng(TF_DT(j).R0), CSng(TF_DT(j).R1)))
                                        fc = TF_DT(j).DCD
                                        ' fc goes through STAC_TO_DCODE2 before Get_DC_Size looks
                                        ' up its size, and the aperture-type size call is used
                                        ' instead of GetDcode_Size.
                                        STAC_TO_DCODE2(fc)
                                        errPen = (New Pen(Color.Yellow, 1))
                                        errPen.Brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Trellis, Color.Yellow, Color.White)
                                        err.SetParam(Get_DC_Size(fc), DispType.DispApt, errPen)
                                        Exit Do
                                    Case 17
                                        ' A psr of -1 means there is no BTF_DT entry to place, and
                                        ' the walk goes on to the RID test.
                                        If wrec(i).psr = -1 Then
                                        Else
                                            Select Case BTF_DT(CInt(wrec(i).psr)).typ
                                                Case 13
                                                    h = CSng(TF_DT(j).R2)
                                                    ' Rotates the BTF_DT offset (R0, R1) by the angle in
                                                    ' TF_DT R2 and moves it to the TF_DT origin. With h
                                                    ' = 0, offset (2, 3) and origin (10, 20), the point
                                                    ' is (12, 23).
                                                    x = CSng(BTF_DT(CInt(wrec(i).psr)).R0 * Math.Cos(h) - BTF_DT(CInt(wrec(i).psr)).R1 * Math.Sin(h) + TF_DT(j).R0)
                                                    y = CSng(BTF_DT(CInt(wrec(i).psr)).R0 * Math.Sin(h) + BTF_DT(CInt(wrec(i).psr)).R1 * Math.Cos(h) + TF_DT(j).R1)
                                                    err.AddPoint(New PointF(x, y))
                                                    ' The placed BTF_DT entry's D-code, not the TF_DT
                                                    ' entry's, sets the aperture size.
                                                    Dim fp As Short = BTF_DT(CInt(wrec(i).psr)).DCD
                                                    STAC_TO_DCODE2(fp)
                                                    errPen = (New Pen(Color.Yellow, 1))
                                                    errPen.Brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Trellis, Color.Yellow, Color.White)
                                                    err.SetParam(Get_DC_Size(fp), DispType.DispApt, errPen)
                                                    Exit Do
                                                Case Else
                                                    ' Other BTF_DT types only yield to pending UI
                                                    ' messages, and then the walk continues with the RID
                                                    ' test.
                                                    My.Application.DoEvents()
                                            End Select
                                        End If
                                    Case Else
                                        My.Application.DoEvents()
                                End Select
                                ' RID 1 or 4 marks the last entry of a chain and ends the walk.
                                ' Any other value moves on to the next TF_DT entry.
                                If TF_DT(j).RID = 1 Or TF_DT(j).RID = 4 Then
                                    Exit Do
                                Else
                                    j = j + 1
                                End If
                        End Select
                    End If
                Loop
                ' Every record that is not abandoned by a type 9 entry adds its DispErr, even one
                ' that collected no points.
                item.Add(err)
            Next
        End Sub

        ''' <summary>
        ''' Gathers every type 1 segment of wtfdt into a single DispErr track item. ct is the last
        ''' index included, so ct = 2 reads entries 0, 1 and 2.
        ''' </summary>
        Public Sub AddErr(ByVal wtfdt() As TFDATA_MODULE.TFDATA, ByVal ct As Integer)
            Dim ptlist As List(Of PointF) = New List(Of PointF)

            For i As Integer = 0 To ct
                If wtfdt(i).typ = 1 Then
                    ptlist.Add(New PointF(CSng(wtfdt(i).R0), CSng(wtfdt(i).R1)))
                    ptlist.Add(New PointF(CSng(wtfdt(i).R2), CSng(wtfdt(i).R3)))
                End If
            Next

            ' The width of the whole item comes from the first entry's D-code, scaled by 100 for
            ' the pen. The hatch brush set next replaces the yellow solid colour with red and
            ' white trellis.
            Dim errPen As Pen = (New Pen(Color.Yellow, GetDcode_Size(wtfdt(0).DCD) * 100))
            errPen.Brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Trellis, Color.Red, Color.White)
            Dim err As DispErr = New DispErr(ptlist.ToArray(), ptlist.Count, GetDcode_Size(wtfdt(0).DCD), DispType.DispTrk, errPen)
            item.Add(err)
        End Sub

        ''' <summary>
        ''' Each AddDrcErr overload wraps its marker (one segment, a vector list or a template) in a
        ''' DRC item and appends it without any duplicate check. DelDrc later removes all three
        ''' kinds.
        ''' </summary>
        Public Sub AddDrcErr(ByVal ID As String, ByVal mprm As DspDrc, ByVal sprm As DspDrc, ByVal ly As Short, ByVal SP As Pnt, ByVal EP As Pnt, ByVal dcd As Short)
            Dim DE As New DispDLine(ID, mprm, sprm, ly, SP, EP, dcd)
            item.Add(DE)
        End Sub
        Public Sub AddDrcErr(ByVal ID As String, ByVal mprm As DspDrc, ByVal sprm As DspDrc, ByVal ly As Short, ByVal vec() As VecTblN, ByVal dcd As Short)
            Dim DE As New DispDLines(ID, mprm, sprm, ly, vec, dcd)
            item.Add(DE)
        End Sub
        Public Sub AddDrcErr(ByVal ID As String, ByVal mprm As DspDrc, ByVal sprm As DspDrc, ByVal dt() As TFDATA_MODULE.TFDATA, ByVal rec() As TRecTbl, ByVal tp As Integer)
            Dim DE As New DispDTemp(ID, mprm, sprm, dt, rec, tp)
            item.Add(DE)
        End Sub
        ''' <summary>
        ''' Converts each RP0_TBL into a RecTbl through toRecTbl and hands the result to the RecTbl
        ''' overload. A ct of 0 returns before anything is converted.
        ''' </summary>
        Public Sub AddBlock(ByVal id As String, ByVal ct As Integer, ByVal md As Short, _
                        ByVal PS As Short, ByVal dw As Short, _
                        ByRef rp() As RP0_TBL, _
                        ByVal x As Double, ByVal y As Double, _
                        Optional ByVal mode As Integer = 0, Optional ByVal del As Short = 0)


            If (ct = 0) Then
                Exit Sub
            End If
            Dim rec(rp.Length - 1) As RecTbl
            For i As Integer = 0 To rp.Length - 1
                rp(i).toRecTbl(rec(i))
            Next
            AddBlock(id, ct, md, PS, dw, rec, x, y, mode, del)
        End Sub

        ''' <summary>
        ''' Merges a block item into the list according to md and mode, using DelCheck to find an
        ''' existing block that DispBlock.EqualItem accepts as equal.
        ''' </summary>
        Public Sub AddBlock( _
            ByVal id As String, ByVal ct As Integer, ByVal md As Short, _
            ByVal PS As Short, ByVal dw As Short, _
            ByVal rec() As RecTbl, _
            ByVal x As Double, ByVal y As Double, _
            Optional ByVal mode As Integer = 0, Optional ByVal del As Integer = 0)

            Dim NewData As DispBlock = New DispBlock(id, ct, md, PS, dw, rec, x, y, CShort(del))
            Dim j As Integer
            If (ct = 0) Then
                Exit Sub
            End If
            j = DelCheck(NewData)
            If j <> -1 Then

                ' Mode 7 only deletes: every item equal to the new block is removed, and nothing
                ' is added.
                If (mode = 7) Then
                    While j <> -1
                        item.RemoveAt(j)
                        j = DelCheck(NewData)
                    End While
                    Exit Sub
                End If
                ' With md 0 and a match, equal record counts remove the existing block. Different
                ' counts instead clear the shared records out of it through RecSub, and the new
                ' block is not stored.
                If md = 0 Then
                    If NewData.ct <> DirectCast(item(j), DispBlock).ct Then
                        RecSub(NewData, j)
                    Else
                        item.RemoveAt(j)
                    End If
                End If
                ' With md 2 and a match, the records shared with the existing block are cleared
                ' from it, and then the new block is appended beside it.
                If md = 2 Then
                    RecSub(NewData, j)
                    item.Add(NewData)
                End If
            ElseIf md = 1 Then
                item.Add(NewData)
            ElseIf md <> 0 Then
                item.Add(NewData)
            End If
        End Sub
        ''' <summary>
        ''' Converts each RP0_TBL into a RecTbl and delegates to the RecTbl overload. A ct of 0
        ''' returns early.
        ''' </summary>
        Public Sub AddBlockOC(ByVal id As String, ByVal ct As Integer, ByVal md As Short, _
                        ByVal PS As Short, ByVal dw As Short, _
                        ByRef rp() As RP0_TBL, _
                        ByVal cl As Color, _
                        Optional ByVal mode As Integer = 0, Optional ByVal del As Short = 0)


            If (ct = 0) Then
                Exit Sub
            End If
            Dim rec(rp.Length - 1) As RecTbl
            For i As Integer = 0 To rp.Length - 1
                rp(i).toRecTbl(rec(i))
            Next
            AddBlockOC(id, ct, md, PS, dw, rec, cl, mode, del)
        End Sub

        ''' <summary>
        ''' Appends a colour-overridden block whenever ct is nonzero. Unlike AddBlock, it makes no
        ''' duplicate check and applies no md or mode rules.
        ''' </summary>
        Public Sub AddBlockOC( _
            ByVal id As String, ByVal ct As Integer, ByVal md As Short, _
            ByVal PS As Short, ByVal dw As Short, _
            ByVal rec() As RecTbl, _
            ByVal cl As Color, _
            Optional ByVal mode As Integer = 0, Optional ByVal del As Integer = 0)

            Dim NewData As DispBlockOC = New DispBlockOC(id, ct, md, PS, dw, rec, cl, CShort(del))
            If (ct = 0) Then
                Exit Sub
            End If

            item.Add(NewData)
        End Sub

        Public Sub AddTemp( _
            ByVal id As String, _
            ByVal irec() As TFDATA_MODULE.TFDATA, _
            ByVal ct As Integer, _
            ByVal md As Short, _
            ByVal PS As Short, _
            ByVal dw As Short, _
            ByVal rec() As TRecTbl)

            ' The item stores a clone of the irec array, so later assignments to the caller's
            ' array slots do not reach it.
            Dim NewData As DispTemp = New DispTemp(id, CType(irec.Clone, TFDATA_MODULE.TFDATA()), ct, md, PS, dw, rec)

            item.Add(NewData)
        End Sub
        'Circle
        Public Sub AddArc(ByVal ID As String, ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As Double, ByVal col As Integer, ByVal wid As Integer, _
                            ByVal t1 As Single, ByVal t2 As Single, Optional ByVal Fill As Boolean = False)
            Dim d As New DispArc(ID, p1x, p1y, p2x, p2y, t1, t2, Fill, New Pen(ColorTranslator.FromOle(col), wid), VbDrawDel)
            item.Add(d)
        End Sub
        Public Sub AddArc(ByVal ID As String, ByVal x1 As Double, ByVal y1 As Double, ByVal Col As Double, ByVal Wid As Double, ByVal PenWid As Double, _
                           ByVal t1 As Single, ByVal t2 As Single, Optional ByVal Fill As Boolean = False)
            ' Converts a centre and a radius (Wid) into the bounding box that the first overload
            ' expects. For example, a centre (10, 5) with Wid 3 gives the box (7, 2) to (13, 8).
            AddArc(ID, x1 - Wid, y1 - Wid, x1 + Wid, y1 + Wid, CInt(Col), CInt(PenWid), t1, t2, Fill)
        End Sub
        Public Sub AddCircle(ByVal ID As String, ByVal x1 As Double, ByVal y1 As Double, ByVal Col As Double, ByVal Wid As Double, ByVal PenWid As Double, Optional ByVal Fill As Boolean = False)
            ' Uses the same centre-to-box conversion and passes 0 for both angles. How DispArc
            ' reads that pair is up to DispArc.
            AddArc(ID, x1 - Wid, y1 - Wid, x1 + Wid, y1 + Wid, CInt(Col), CInt(PenWid), 0, 0, Fill)
        End Sub

        Public Sub AddRect(ByVal ID As String, ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As Double, ByVal col As Integer, ByVal wid As Integer, _
                           Optional ByVal Fill As Boolean = False)
            Dim d As New DispRectangle(ID, p1x, p1y, p2x, p2y, Fill, New Pen(ColorTranslator.FromOle(col), wid))
            item.Add(d)
        End Sub


        Public Sub AddRubber(ByVal id As String, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal col As Integer, ByVal wid As Integer)
            Dim d As New DispRubber(id, x1, y1, x2, y2, New Pen(ColorTranslator.FromOle(col), wid))
            item.Add(d)
        End Sub
        Public Sub AddRubberC(ByVal id As String, ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal a1 As Single, ByVal a2 As Single, ByVal col As Integer, ByVal wid As Integer)
            Dim x1, x2, y1, y2 As Double
            Dim d As DispRubberC
            x1 = cx - cr
            ' Builds the circle's bounding square from the centre and radius cr. For example, cx 0
            ' with cr 4 gives x from -4 to 4, and a1 and a2 pass through unchanged.
            x2 = cx + cr
            y1 = cy - cr
            y2 = cy + cr

            d = New DispRubberC(id, x1, y1, x2, y2, a1, a2, New Pen(ColorTranslator.FromOle(col), wid), False)
            item.Add(d)
        End Sub
        Public Sub AddChars(ByVal ID As String, ByVal SW As Short, ByVal CHR0() As CHRD, ByVal WW As PUB2, ByVal XY As XY00)
            Dim d As New DispChars(ID, SW, CHR0, WW, XY)
            item.Add(d)
        End Sub

        Public Sub AddString(ByVal ID As String, ByVal X As Double, ByVal Y As Double, ByVal Str As String, ByVal C As Color, ByVal F As Font)
            Dim d As New DispString(ID, X, Y, Str, C, F)
            item.Add(d)
        End Sub
        Public Sub AddApt(ByVal ID As String, ByVal X As Double, ByVal Y As Double, ByVal A As Double, ByVal col As Integer, ByVal dcd As Short)
            Dim d As New DispApt(ID, X, Y, A, ColorTranslator.FromOle(col), dcd)
            item.Add(d)
        End Sub
        Public Sub AddLine(ByVal ID As String, ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As Double, ByVal col As Integer, ByVal wid As Integer)
            Dim d As New DispLine(ID, p1x, p1y, p2x, p2y, New Pen(ColorTranslator.FromOle(col), wid), VbDrawDel)
            item.Add(d)
        End Sub
        Public Sub AddLine_DASH(ByVal ID As String, ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As Double, ByVal col As Integer, ByVal wid As Integer)
            Dim dashPen As New Pen(ColorTranslator.FromOle(col), wid)
            dashPen.DashStyle = Drawing2D.DashStyle.Custom
            ' In GDI+ the dash pattern counts in multiples of the pen width, so a width of 2 draws
            ' 16-unit dashes with 6-unit gaps.
            dashPen.DashPattern = New Single() {8.0F, 3.0F}
            Dim d As New DispLine(ID, p1x, p1y, p2x, p2y, dashPen, VbDrawDel)
            item.Add(d)
        End Sub

        Public Sub AddLines(ByVal ID As String, ByVal p1x As Double, ByVal p1y As Double, ByVal p2x As Double, ByVal p2y As Double, ByVal col As Integer, ByVal wid As Single)
            Dim d As New DispLines(ID, p1x, p1y, p2x, p2y, New Pen(ColorTranslator.FromOle(col), wid))
            item.Add(d)
        End Sub


        ''' <summary>
        ''' Splits a polyline of Ct points into Ct-1 separate DispLine items that share one ID, with
        ''' a fixed colour of 16777215 and width 1. A Ct below 2 adds nothing.
        ''' </summary>
        Public Sub AddLines(ByVal id As String, ByVal Pt() As System.Drawing.PointF, ByVal Ct As Integer)

            For j As Integer = 1 To Ct - 1
                AddLine(id, Pt(j - 1).X, Pt(j - 1).Y, Pt(j).X, Pt(j).Y, 16777215, 1)
            Next
        End Sub
        Public Sub AddLines(ByVal id As String, ByVal Pt() As System.Drawing.PointF, ByVal Ct As Integer, ByVal col As Integer, ByVal wid As Integer)
            ' Does the same as the overload above, but with a caller-chosen colour and width for
            ' every segment.
            For j As Integer = 1 To Ct - 1
                AddLine(id, Pt(j - 1).X, Pt(j - 1).Y, Pt(j).X, Pt(j).Y, col, wid)
            Next
        End Sub
        Public Sub AddVcc(ByVal col As Integer, ByVal x As Double, ByVal y As Double, ByVal cr As Single, ByVal N As Integer)
            ' The Vcc, Gnd, NC and PS holders are each created on first use, and later calls add
            ' to that same holder.
            If itemVcc Is Nothing Then
                itemVcc = New DispVCC
            End If
            itemVcc.Add(x, y, cr, col, N)

        End Sub
        Public Sub AddGnd(ByVal col As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal N As Integer)

            If itemGnd Is Nothing Then
                itemGnd = New DispGnd
            End If
            itemGnd.Add(x1, y1, x2, y2, col, N)


        End Sub


        Public Sub AddNC(ByVal col As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal N As Integer)
            If itemNC Is Nothing Then
                itemNC = New DispNC
            End If
            itemNC.Add(x1, y1, x2, y2, col, N)
        End Sub
        Public Sub AddHole(ByVal col As Integer, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal tp As Integer)
            ' col is read as a 32-bit ARGB value here, not as an OLE colour as in the other
            ' adders, so its top byte becomes the alpha.
            itemHole.Add(New DispHole("Hole", x, y, w, Color.FromArgb(col), CShort(tp)))
        End Sub
        Public Sub AddPS(ByVal col As Integer, ByVal Vec() As VecTbl, ByVal cr As Single, ByVal N As Integer)
            Dim v(1) As VecTbl
            v(0).Initialize()
            v(1).Initialize()
            ' Only the first two entries of Vec are passed on. A Vec with fewer than two entries
            ' makes Array.Copy throw.
            Array.Copy(Vec, v, 2)
            If itemPS Is Nothing Then
                itemPS = New DispPS
            End If
            itemPS.Add(v, cr, col, N)
        End Sub
        Public Sub AddPoint(ByVal x As Double, ByVal y As Double, ByVal col As Integer)

            Dim NewData As DispPoint
            NewData = New DispPoint(x, y, col)
            Dim j As Integer
            j = DelCheck(NewData)
            ' A colour of 0 clears points through PointDelete instead of adding one. Otherwise the
            ' point is added only when no equal item is already in the list, and the view is
            ' redrawn in either case.
            If NewData.col = 0 Then
                PointDelete()
            ElseIf j = -1 Then
                item.Add(NewData)
            End If
            ReDraw()
        End Sub

        ''' <summary>
        ''' Copies parameters from the existing block at RT into NewData and then puts NewData in
        ''' that block's list slot.
        ''' </summary>
        Private Sub RecAdd(ByVal NewData As DispBlock, ByVal RT As Integer)
            NewData.SetParam(CType(item(RT), DispBlock))
            item(RT) = NewData
        End Sub

        ''' <summary>
        ''' For each record in NewData, the first equal record in the existing block at RT is reset.
        ''' For example, new records {A, B} against existing {A, C, B} leave the existing block as
        ''' {reset, C, reset}.
        ''' </summary>
        Private Sub RecSub(ByVal NewData As DispBlock, ByVal RT As Integer)
            Dim BT As DispBlock = CType(item(RT), DispBlock)
            Dim i, j As Integer
            i = 0
            Do While i < NewData.ct
                For j = 0 To BT.ct - 1
                    ' Once a record is reset it no longer matches a normal record, so a duplicated
                    ' record in NewData clears one further copy each time.
                    If (EqualRec(NewData.rec(i), BT.rec(j))) Then
                        ResetRec(BT.rec(j))
                        ' The Interlocked calls only add one to i. Both paths move on to the next
                        ' NewData record, and the GoTo leaves the inner scan after the first hit.
                        Threading.Interlocked.Increment(i)
                        GoTo LOOP_NEXT
                    End If
                Next j
                Threading.Interlocked.Increment(i)
LOOP_NEXT:

            Loop
        End Sub

        ''' <summary>
        ''' Marks a record as empty: every index field is set to -1 and both IDs are set to 0.
        ''' </summary>
        Private Sub ResetRec(ByRef a As Common.RecTbl)
            a.ber = -1
            a.bsr = -1
            a.fid = 0
            a.PER = -1
            a.psr = -1
            a.cid = 0
            a.csr = -1
        End Sub
        ''' <summary>
        ''' Two records are equal only when all seven index and ID fields match.
        ''' </summary>
        Private Function EqualRec(ByVal a As RecTbl, ByVal b As RecTbl) As Boolean
            If a.ber = b.ber And _
                    a.bsr = b.bsr And _
                    a.fid = b.fid And _
                    a.PER = b.PER And _
                    a.psr = b.psr And _
                    a.cid = b.cid And _
                    a.csr = b.csr Then
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' With an empty id every DispTemp is removed. Otherwise only the DispTemp items with that
        ''' ID are removed.
        ''' </summary>
        Public Sub DelTemp(Optional ByVal id As String = "")

            Dim j As Integer = DelCheckTemp(id)

            While (j <> -1)
                item.RemoveAt(j)
                j = DelCheckTemp(id)
            End While
        End Sub
        Public Sub DelRubber(Optional ByVal id As String = "")
            Dim i As Integer = 0
            ' After each removal the scan restarts from index 0, so no element is skipped when the
            ' list shifts. The loop ends after a full pass finds no match.
            Do While i < item.Count
                If item(i).EqualType(DispType.DispRubber) AndAlso CType(item(i), DispRubber).ID = id Then
                    item.RemoveAt(i)
                    i = 0
                ElseIf item(i).EqualType(DispType.DispCRubber) AndAlso CType(item(i), DispRubberC).ID = id Then
                    item.RemoveAt(i)
                    i = 0
                Else
                    i = i + 1
                End If
            Loop
        End Sub
        Public Sub DelString(Optional ByVal id As String = "")
            Dim i As Integer = 0
            Do While i < item.Count
                If item(i).EqualType(DispType.DispString) AndAlso CType(item(i), DispString).ID = id Then
                    item.RemoveAt(i)
                    i = 0
                Else
                    i = i + 1
                End If
            Loop
        End Sub
        ''' <summary>
        ''' Removes every DispBlock except those whose ID is "LayerMode", then redraws unless rd is
        ''' False.
        ''' </summary>
        Public Sub DelBlock(Optional ByVal rd As Boolean = True)
            Dim j As Integer = DelCheckBlock()

            While (j <> -1)
                item.RemoveAt(j)
                j = DelCheckBlock()
            End While
            If rd Then
                ReDraw()
            End If
        End Sub
        Public Sub DelErr()
            ' A blank DispErr serves as the probe, so whatever DispErr.EqualItem accepts as equal
            ' to it is removed, one match per search.
            Dim err As New DispErr
            Dim j As Integer = DelCheck(err)

            While (j <> -1)
                item.RemoveAt(j)
                j = DelCheck(err)
            End While
        End Sub
        Public Sub DelDrc()
            Dim i As Integer = 0
            Do While i < item.Count
                ' Removes all three DRC marker kinds whatever their ID.
                If item(i).EqualType(DispType.DispDLine) OrElse item(i).EqualType(DispType.DispDLines) OrElse item(i).EqualType(DispType.DispDTemp) Then
                    item.RemoveAt(i)
                    i = 0
                Else
                    i = i + 1
                End If
            Loop
        End Sub
        ''' <summary>
        ''' Removes every item of any type whose ID equals ID, restarting the scan after each
        ''' removal.
        ''' </summary>
        Public Sub DelItem(ByVal ID As String)

            Dim i As Integer

            i = 0
            Do While i < item.Count
                If item(i).ID = ID Then
                    item.RemoveAt(i)
                    i = 0
                Else
                    i = i + 1
                End If
            Loop

        End Sub
        Public Function SearchItem(ByVal ID As String) As Boolean
            Dim i As Integer
            SearchItem = False
            For i = 0 To item.Count - 1
                If item(i).ID = ID Then
                    SearchItem = True
                    Exit For
                End If
            Next
        End Function
        ''' <summary>
        ''' Returns the index of the first item that NewData.EqualItem accepts, or -1. It only finds
        ''' an index and removes nothing itself.
        ''' </summary>
        Private Function DelCheck(ByVal NewData As DispItem) As Integer
            Dim i As Integer
            For i = 0 To item.Count - 1
                If NewData.EqualItem(item(i)) Then
                    Return i
                End If
            Next i
            Return -1
        End Function
        Private Function DelCheckTemp(ByVal id As String) As Integer
            Dim i As Integer
            For i = 0 To item.Count - 1
                If item(i).EqualType(DispType.DispTemp) = False Then
                    Continue For
                End If
                ' Both sides of And are evaluated, which is fine here because the DispTemp cast is
                ' already guaranteed by the type test above.
                If (id <> "") And (DirectCast(item(i), DispTemp).ID <> id) Then
                    Continue For
                End If
                Return i
            Next i
            Return -1
        End Function
        Private Function DelCheckBlock() As Integer
            Dim i As Integer
            For i = 0 To item.Count - 1
                If item(i).ID = "LayerMode" Then
                    Continue For
                End If
                If item(i).EqualType(DispType.DispBlock) Then
                    Return i
                End If
            Next i
            Return -1
        End Function

        ''' <summary>
        ''' Holds a closed outline of points drawn as a rectangle. Two boxes are equal only when
        ''' their point lists match exactly in count, order and value.
        ''' </summary>
        Private Class DispBox
            Inherits DispItem
            Dim points As List(Of PointF)
            Dim Pen As Pen

            Public Sub New(ByVal pts() As PointF, ByVal p As Pen)
                points = New List(Of PointF)

                Me.points.AddRange(pts)
                ' The pen is cloned, so the caller may dispose of or change its own pen
                ' afterwards.
                Me.Pen = CType(p.Clone, Pen)
                Me.ItemType = DispType.DispBox
            End Sub

            Public Sub New(ByVal pts() As Point, ByVal p As Pen)
                points = New List(Of PointF)
                ' The integer points are widened to PointF, so both constructors store the same
                ' point type.
                points.AddRange(pts.Select(Function(pt) CType(pt, PointF)))
                Me.Pen = CType(p.Clone, Pen)
                Me.ItemType = DispType.DispBox
            End Sub
            Public Overrides Function EqualItem(ByVal item As DispItem) As Boolean
                If Me.ItemType <> item.ItemType Then
                    Return False
                End If
                If CType(item, DispBox).points.Count <> Me.points.Count Then
                    Return False
                End If
                Dim i As Integer
                For i = 0 To points.Count - 1
                    If points(i).Equals(CType(item, DispBox).points(i)) = False Then
                        Return False
                    End If
                Next i
                Return True
            End Function
            Public Overrides Sub DisplayVB()
                My.Forms.work_dw.Disp.DispRectangle(points.ToArray(), Pen)
            End Sub
            Public Overrides Sub DisplayC(ByVal mg As System.IntPtr, ByVal sg As System.IntPtr, ByVal tp As Integer)

            End Sub

        End Class
        ''' <summary>
        ''' A single segment. Equality compares only the four endpoint coordinates, so lines with a
        ''' different ID or pen still count as duplicates.
        ''' </summary>
        Private Class DispLine
            Inherits DispItem
            Dim x1, y1, x2, y2 As Double
            Dim Pen As Pen
            Public Del As Boolean
            Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal p As Pen, ByVal D As Boolean)
                Me.ID = i
                Me.x1 = px1
                Me.y1 = py1
                Me.x2 = px2
                Me.y2 = py2
                ' The pen is stored as passed, not cloned, so it is shared with the caller.
                Me.Pen = p
                Me.Del = D
                Me.ItemType = DispType.DispLine
            End Sub
            Public Overrides Function EqualItem(ByVal item As DispItem) As Boolean
                If Me.ItemType <> item.ItemType Then
                    Return False
                End If
                If CType(item, DispLine).x1 <> x1 Then
                    Return False
                End If
                If CType(item, DispLine).y1 <> y1 Then
                    Return False
                End If
                If CType(item, DispLine).x2 <> x2 Then
                    Return False
                End If
                If CType(item, DispLine).y2 <> y2 Then
                    Return False
                End If
                Return True
            End Function
            Public Overrides Sub DisplayVB()
                My.Forms.work_dw.Disp.DispLine(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen)
            End Sub
            Public Overrides Sub DisplayC(ByVal mg As System.IntPtr, ByVal sg As System.IntPtr, ByVal tp As Integer)

            End Sub
        End Class
        ''' <summary>
        ''' Equality checks only the item type, so any two DispLines items count as equal whatever
        ''' their coordinates. DelCheck therefore finds the first DispLines in the list.
        ''' </summary>
        Private Class DispLines
            Inherits DispItem

            Dim x1, y1, x2, y2 As Double
            Dim Pen As Pen

            Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal p As Pen)
                Me.ID = i
                Me.x1 = px1
                Me.y1 = py1
                Me.x2 = px2
                Me.y2 = py2
                Me.Pen = p
                Me.ItemType = DispType.DispLines
            End Sub
            Public Overrides Function EqualItem(ByVal item As DispItem) As Boolean
                If Me.ItemType <> item.ItemType Then
                    Return False
                End If
                Return True
            End Function
            Public Overrides Sub DisplayVB()
                My.Forms.work_dw.Disp.DispLines(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen)
            End Sub
            Public Overrides Sub DisplayC(ByVal mg As System.IntPtr, ByVal sg As System.IntPtr, ByVal tp As Integer)

            End Sub
        End Class
        ''' <summary>
        ''' A rats-nest connection line. Equality is by its endpoints only.
        ''' </summary>
        Private Class DispNet
            Inherits DispItem
            Dim x1, y1, x2, y2 As Double
            Dim Pen As Pen
            Public Sub New(ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal p As Pen)
                Me.x1 = px1
                Me.y1 = py1
                Me.x2 = px2
                Me.y2 = py2
                Me.Pen = p
                Me.ItemType = DispType.DispNet
            End Sub
            Public Sub New(ByVal Rats As RatsNest)
                Me.x1 = Rats.x1
                Me.y1 = Rats.y1
                Me.x2 = Rats.x2
                Me.y2 = Rats.y2
                ' The rats-nest colour is an OLE value, and this Pen constructor gives a width of
                ' 1.
                Me.Pen = New Pen(ColorTranslator.FromOle(Rats.CL))
                Me.ItemType = DispType.DispNet

            End Sub

            Public Overrides Function EqualItem(ByVal item As DispItem) As Boolean
                If Me.ItemType <> item.ItemType Then
                    Return False
                End If
                If CType(item, DispNet).x1 <> x1 Then
                    Return False
                End If
                If CType(item, DispNet).y1 <> y1 Then
                    Return False
                End If
                If CType(item, DispNet).x2 <> x2 Then
                    Return False
                End If
                If CType(item, DispNet).y2 <> y2 Then
                    Return False
                End If
                Return True
            End Function
            Public Overrides Sub DisplayVB()
                ' _NetView is read at each draw, so turning it off hides nets without removing
                ' them from the list.
                If _NetView Then
                    My.Forms.work_dw.Disp.DispLine(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen)
                End If
            End Sub

            Public Overrides Sub DisplayC(ByVal mg As System.IntPtr, ByVal sg As System.IntPtr, ByVal tp As Integer)

            End Sub


        End Class

    End Class
End Class
