' Turns primitive shapes into entries of the active board file for the ODBIn form: straight
' segments, arcs or circles, pads, stacked lands, text, and a custom aperture's macro. Each
' converter rebuilds the shared BoadFileModule.TFDT buffer with Initialize, sets its kind through
' typ, RID and IID, and hands it to TFDT_set together with the caller's EP and CNT by reference,
' so these calls must not interleave on that buffer. Arcs and text write two consecutive entries,
' the second holding end points or characters. Text and lands edit further fields through WW1(0)
' using GETFIELD_TFDT and PUTFIELD_TFDT. RotateCustom instead replays a stored macro through
' CapReg with a new angle.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replays the macro of aperture code cd through CapReg, putting ang in place of each type 4
    ''' command's angle argument. Returns -1 in three cases: cd is below 10, no DC_TBL entry has
    ''' that code, or no CAPTable entry has a NameNo within 1 of that entry's R(0). Otherwise it
    ''' returns 0, whether the walk stops at a -1 command or at the end of CAPMacro.
    ''' </summary>
    Private Function RotateCustom(ByVal cd As Short, ByVal ang As Double, Optional ByVal mr As Short = 0) As Short
        Dim flg As Boolean
        Dim ProcId, i As Integer
        Dim jcnt As Integer
        Dim tmp As Single
        Dim fx(1) As Single

        If cd < 10& Then RotateCustom = -1 : Exit Function

        ' DC_TBL(0).cd holds the entry count; with no match the For leaves ProcId at count + 1,
        ' which the next check treats as failure.
        For ProcId = 1 To BoadFileModule.DC_TBL(0).cd
            If BoadFileModule.DC_TBL(ProcId).cd = cd Then Exit For
        Next
        If ProcId > BoadFileModule.DC_TBL(0).cd Then RotateCustom = -1 : Exit Function

        ' Resets the form-level capcnt, capmax and macrostr before any CapReg call for this macro.
        capcnt = 0 : capmax = 0 : macrostr = ""
        For i = 1 To DD_Data_MODULE.CAPTable(0).NameNo
            If Abs(DD_Data_MODULE.CAPTable(i).NameNo - BoadFileModule.DC_TBL(ProcId).R(0)) < 1! Then Exit For
        Next
        If i > DD_Data_MODULE.CAPTable(0).NameNo Then RotateCustom = -1 : Exit Function

        ' From here ProcId is the current macro command (0 means the next value is a command code)
        ' and i counts its arguments from 0; the For bound has already read CAPTable(i).MIndex, so
        ' reusing i does not move the start.
        ProcId = 0
        For k As Long = DD_Data_MODULE.CAPTable(i).MIndex To DD_Data_MODULE.CAPMacroCnt - 1
            tmp = DD_Data_MODULE.CAPMacro(k)
            flg = True
            If ProcId = 0 Then
                ' The Single value is converted implicitly to Integer because Option Strict is
                ' off.
                ProcId = tmp : i = 0
                Select Case ProcId
                    Case -1
                        ' A -1 code ends the macro: CapReg(-1, -1) is emitted and the walk stops.
                        CapReg(-1, -1) : GoTo TAP_EXIT
                    Case 1
                        ' Command 1 takes arguments 0 to 5, six values, before it is closed.
                        jcnt = 5
                    Case 4
                        ' Argument 1 of command 4 (the value at k + 2) is a count n; arguments 2
                        ' to 2n + 3 are n + 1 X/Y pairs and argument jcnt is the angle. With n =
                        ' 3, jcnt = (3 + 1) * 2 + 2 = 10: pairs at 2 to 9, angle at 10.
                        jcnt = (DD_Data_MODULE.CAPMacro(k + 2) + 1) * 2 + 2
                End Select
                ' The command code is registered with mode 2, arguments with mode 0 and the
                ' closing marker with mode 1.
                CapReg(tmp, 2)
            Else
                If ProcId = 1 Then
                    ' Arguments 2 and 3 are held in fx and registered together once the Y value
                    ' arrives.
                    If i = 2 Then 'X0
                        fx(0) = tmp : flg = False
                    ElseIf i = 3 Then 'Y0
                        fx(1) = tmp
                        CapReg(fx(0), 0) : CapReg(fx(1), 0)
                        flg = False
                    End If
                ElseIf ProcId = 4 Then
                    ' The stored angle is dropped and ang is registered instead, which is what
                    ' rotates the macro.
                    If i = jcnt Then 'ANGLE
                        CapReg(CSng(ang), 0) : flg = False
                    ElseIf i <> 0 And i <> 1 Then
                        flg = False
                        ' Even offsets from 2 are X values and are only buffered; each odd offset
                        ' completes a pair, registered X then Y.
                        If ((i - 2) Mod 2) = 0 Then 'X0
                            fx(0) = tmp
                        Else
                            fx(1) = tmp
                            CapReg(fx(0), 0) : CapReg(fx(1), 0)
                        End If
                    End If
                End If

                ' flg is still True only for arguments that no branch above has registered.
                If flg Then CapReg(tmp, 0)
                ' After the last argument CapReg(0, 1) closes the command and ProcId returns to 0,
                ' so the next value is read as a code.
                If i = jcnt Then CapReg(0, 1) : ProcId = 0 Else i = i + 1
            End If
        Next k
TAP_EXIT:
        Return 0
    End Function

    ''' <summary>
    ''' Appends a straight segment (typ 1, RID 1) from (sx, sy) to (ex, ey) on layer Lno with
    ''' aperture Dcode; PJ goes to POJ.
    ''' </summary>
    Private Sub LineCnv(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Short, ByVal Dcode As Short, ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double, ByVal PJ As Byte)
        ' TFDT is shared and still holds the previous entry's fields, so it is cleared before any
        ' field is set.
        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = Dcode
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = 0S
        BoadFileModule.TFDT.IID = 2S
        BoadFileModule.TFDT.L = Lno
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = PJ
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.RID = 1S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.typ = 1S
        BoadFileModule.TFDT.R0 = sx : BoadFileModule.TFDT.R1 = sy
        BoadFileModule.TFDT.R2 = ex : BoadFileModule.TFDT.R3 = ey
        ' EP and CNT are passed on by reference, so whatever TFDT_set changes in them reaches this
        ' method's caller.
        BoadFileModule.TFDT_set(EP, CNT, Lno)
    End Sub

    ''' <summary>
    ''' Appends an arc about (cx, cy) whose radius comes from the start point alone; the end point
    ''' only fixes the end angle. When cw &lt; 0 a circle (typ 3) with centre and radius is written;
    ''' otherwise an arc (typ 4) with both angles is written, followed by a typ 5 entry holding the
    ''' start and end points.
    ''' </summary>
    Private Sub ArcCnv(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Short, ByVal Dcode As Short, ByVal cx As Double, ByVal cy As Double, ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double, ByVal cw As Short, ByVal PJ As Byte)
        Dim R, sq, eq As Double

        R = Sqrt(((sx - cx) * (sx - cx)) + ((sy - cy) * (sy - cy)))
        ' A start point within 0.001 of the centre gives no radius, and nothing is written.
        If R < 0.001 Then Exit Sub
        ' Points within 0.001 of an axis through the centre snap to exact quarter angles: start
        ' (cx + 5, cy) gives 0 and (cx, cy - 5) gives 1.5 pi.
        If Math.Abs(sy - cy) < 0.001 Then
            If (sx - cx) > 0 Then
                sq = 0.0#
            Else
                sq = 3.14159265358979
            End If
        ElseIf Math.Abs(sx - cx) < 0.001 Then
            If (sy - cy) > 0 Then
                sq = 3.14159265358979 / 2.0#
            Else
                sq = 3.14159265358979 * 1.5#
            End If
        Else
            ' Atan2 returns values from -pi to pi, and adding 2 pi moves negative results into 0
            ' to 2 pi; an offset of dx 1, dy -1 gives -0.785, then 5.498.
            sq = Math.Atan2(sy - cy, sx - cx)
            If sq < 0 Then sq = sq + 6.28318530717958
            If (sq > 6.28318530717958) Then sq = sq - 6.28318530717958
        End If

        If Math.Abs(ey - cy) < 0.001 Then
            If ex - cx > 0 Then
                eq = 0.0#
            Else
                eq = 3.14159265358979
            End If
        ElseIf Math.Abs(ex - cx) < 0.001 Then
            If ey - cy > 0.0# Then
                eq = 3.14159265358979 / 2.0#
            Else
                eq = 3.14159265358979 * 1.5#
            End If
        Else
            eq = Math.Atan2(ey - cy, ex - cx)
            If eq < 0 Then eq = eq + 6.28318530717958
            If (eq > 6.28318530717958) Then eq = eq - 6.28318530717958
        End If
        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = Dcode
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = 0S
        BoadFileModule.TFDT.IID = 2S
        BoadFileModule.TFDT.L = Lno
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = PJ
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.R0 = cx : BoadFileModule.TFDT.R1 = cy
        BoadFileModule.TFDT.R2 = R
        ' For a circle only R0 to R2 are set, so both angles are left out.
        If cw < 0 Then
            BoadFileModule.TFDT.RID = 1S
            BoadFileModule.TFDT.typ = 3S
        Else
            BoadFileModule.TFDT.RID = 2S : BoadFileModule.TFDT.typ = 4S
            ' When cw = 0 the start angle goes to R3 and the end angle to R4; any positive cw
            ' swaps them. Example: centre (0, 0), start (0, 2), end (-2, 0) gives R = 2, sq = pi/2
            ' and eq = pi, so cw = 1 stores R3 = pi and R4 = pi/2.
            If cw = 0 Then
                BoadFileModule.TFDT.R3 = sq : BoadFileModule.TFDT.R4 = eq
            Else
                BoadFileModule.TFDT.R3 = eq : BoadFileModule.TFDT.R4 = sq
            End If
            sq = BoadFileModule.TFDT.R3 : eq = BoadFileModule.TFDT.R4
        End If
        BoadFileModule.TFDT_set(EP, CNT, Lno)

        ' The second entry is written only for arcs and keeps the original end points as typ 5
        ' with RID 4.
        If cw >= 0 Then
            BoadFileModule.TFDT.Initialize()
            BoadFileModule.TFDT.flg = 1S
            BoadFileModule.TFDT.DCD = Dcode
            BoadFileModule.TFDT.GNO = 0S
            BoadFileModule.TFDT.HZOK = 0S
            BoadFileModule.TFDT.IID = 2S
            BoadFileModule.TFDT.L = Lno
            BoadFileModule.TFDT.Lzok = 0S
            BoadFileModule.TFDT.POJ = PJ
            BoadFileModule.TFDT.psg = 0S
            BoadFileModule.TFDT.SGN = 99S
            BoadFileModule.TFDT.RID = 4S
            BoadFileModule.TFDT.typ = 5S
            BoadFileModule.TFDT.R0 = sx : BoadFileModule.TFDT.R1 = sy
            BoadFileModule.TFDT.R2 = ex : BoadFileModule.TFDT.R3 = ey
            BoadFileModule.TFDT_set(EP, CNT, Lno)
        End If
    End Sub

    ''' <summary>
    ''' Appends a pad flash (typ 2) at (cx, cy) with aperture Dcode; smd goes into HZOK, which the
    ''' other converters here set to 0.
    ''' </summary>
    Private Sub PadCnv(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Short, ByVal Dcode As Short, ByVal cx As Double, ByVal cy As Double, ByVal PJ As Byte, ByVal smd As Byte)
        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = Dcode
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = smd
        BoadFileModule.TFDT.IID = 2S
        BoadFileModule.TFDT.L = Lno
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = PJ
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.RID = 1S
        BoadFileModule.TFDT.typ = 2S
        BoadFileModule.TFDT.R0 = cx : BoadFileModule.TFDT.R1 = cy
        BoadFileModule.TFDT_set(EP, CNT, Lno)

    End Sub
    ''' <summary>
    ''' Replaces the pads already in the board file at (cx, cy) with one stacked land (typ 13, IID
    ''' 8) on layer 272. Matching pads are switched off in place (flg = 0) through TFDT_Update, and
    ''' their aperture codes fill a stack definition pv: slots 0 to 6 follow fixed layer groups and
    ''' slot 7 holds Dcode. An identical ST_TABL entry is reused if one exists; otherwise pv is
    ''' added to Stack. Per-layer codes gathered in krx go into the land's L fields after Lno and
    ''' Lno2.
    ''' </summary>
    Private Sub LandCnv(ByVal Lno As Integer, ByVal Lno2 As Integer, ByRef EP As Single, ByRef CNT As Short, ByVal Dcode As Short, ByVal cx As Double, ByVal cy As Double)
        Dim i, j, DC, ptl, tmp As Integer
        Dim stp As Double
        Dim pv As S_TBL_MODULE.S_TBL
        Dim flg As Boolean
        Dim fdt() As TFDATA_MODULE.TFDATA
        Dim TF() As TFIndex
        Dim krx As PUB1

        krx.Initialize()
        ' ST_TABL(0).SCD is the entry count; ptl starts at one more than the largest SCD and
        ' becomes the new stack's SCD.
        ptl = 0
        For i = 1 To BoadFileModule.ST_TABL(0).SCD
            If ptl < BoadFileModule.ST_TABL(i).SCD Then ptl = BoadFileModule.ST_TABL(i).SCD
        Next i
        ptl = ptl + 1
        DC = BoadFileModule.ST_TABL(0).SCD + 1
        pv = New S_TBL_MODULE.S_TBL
        For i = 0 To 6
            pv.DC(i) = 0S
        Next i
        pv.DC(7) = Dcode : pv.SCD = ptl : pv.NTH = 0
        ' TF gives, per layer number, the SP to EP range of that layer's entries in fdt.
        TF = CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, FileDataCollection(Of TFIndex)).ToArray
        fdt = CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfdt, FileDataCollection(Of TFDATA_MODULE.TFDATA)).ToArray
        j = 0
        ' From L(2) onward, krx.L holds one code per layout layer, indexed by Pcnv PNo + 1. The
        ' code is 3 for a pad taken into slots 0 to 4, 1 or 2 for slots 5 and 6, and 0 otherwise.
        For i = 1 To BoadFileModule.PL_TBL(0).PNo - 1
            krx.L(i + 1) = 0
        Next i
        For i = 0 To 6
            ' Slots 0 to 3 take the layers whose L_ZOK is 4, 14, 2 and 12. Only the first layout
            ' layer with that L_ZOK is searched, and the first matching pad ends the search for
            ' that slot.
            If i < 4 Then
                If i = 0 Then
                    tmp = 4
                ElseIf i = 1 Then
                    tmp = 14
                ElseIf i = 2 Then
                    tmp = 2
                ElseIf i = 3 Then
                    tmp = 12
                End If
                For DC = 1 To FileLyoutModule.Pcnv(0).PNo
                    If FileLyoutModule.Pcnv(DC).L_ZOK = tmp Then
                        ' A layer whose TF entry has flg = 0 ends this slot's search without a
                        ' match.
                        If TF(FileLyoutModule.Pcnv(DC).LNO).flg = 0 Then
                            Exit For
                        End If
                        stp = TF(FileLyoutModule.Pcnv(DC).LNO).SP
                        Do While stp < TF(FileLyoutModule.Pcnv(DC).LNO).EP
                            BoadFileModule.TFDT = fdt(stp)
                            If BoadFileModule.TFDT.flg Then
                            Else
                                GoTo stp_MT01
                            End If
                            ' At an IID 9 entry the scan resumes at the fdt index held in R(0) and
                            ' skips the increment.
                            If BoadFileModule.TFDT.IID = 9 Then
                                stp = BoadFileModule.TFDT.R(0)
                                Continue Do
                            ElseIf BoadFileModule.TFDT.typ = 14 Or (BoadFileModule.TFDT.typ = 2 And BoadFileModule.TFDT.POJ = 1) Then
                                If Math.Abs(BoadFileModule.TFDT.R(0) - cx) < 0.001 And Math.Abs(BoadFileModule.TFDT.R(1) - cy) < 0.001 Then
                                    pv.DC(i) = BoadFileModule.TFDT.DCD
                                    ' Clearing flg and writing it back excludes the pad from later
                                    ' scans; the index goes through tmp and stp is reloaded from
                                    ' it afterwards.
                                    BoadFileModule.TFDT.flg = 0S
                                    tmp = stp
                                    BoadFileModule.TFDT_Update(tmp)
                                    stp = tmp
                                    krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 3
                                    ' Skips any further layers and moves on to the next slot.
                                    GoTo AA_MT001
                                End If
                            End If
stp_MT01:
                            stp = stp + 1
                        Loop
                        Exit For
                    End If
                Next DC
            Else
                ' Slots 4 to 6 scan every layout layer whose L_ZOK lies in 31–60, 61–90 or 91–120.
                ' Every typ 2 POJ 1 pad at the centre in those layers is removed, not just the
                ' first.
                For DC = 1 To FileLyoutModule.Pcnv(0).PNo
                    If (i = 4 And FileLyoutModule.Pcnv(DC).L_ZOK > 30 And FileLyoutModule.Pcnv(DC).L_ZOK < 61) _
                      Or (i = 5 And FileLyoutModule.Pcnv(DC).L_ZOK > 60 And FileLyoutModule.Pcnv(DC).L_ZOK < 91) _
                      Or (i = 6 And FileLyoutModule.Pcnv(DC).L_ZOK > 90 And FileLyoutModule.Pcnv(DC).L_ZOK < 121) Then
                        If TF(FileLyoutModule.Pcnv(DC).LNO).flg = 0 Then GoTo stp_MT001
                        stp = TF(FileLyoutModule.Pcnv(DC).LNO).SP
                        Do While stp < TF(FileLyoutModule.Pcnv(DC).LNO).EP
                            BoadFileModule.TFDT = fdt(stp)
                            If BoadFileModule.TFDT.flg Then
                            Else
                                GoTo stp_MT02
                            End If
                            If BoadFileModule.TFDT.IID = 9 Then
                                stp = BoadFileModule.TFDT.R(0)
                                Continue Do
                            ElseIf BoadFileModule.TFDT.typ = 2 And BoadFileModule.TFDT.POJ = 1 Then
                                If Math.Abs(BoadFileModule.TFDT.R(0) - cx) < 0.001 And Math.Abs(BoadFileModule.TFDT.R(1) - cy) < 0.001 Then
                                    BoadFileModule.TFDT.flg = 0S
                                    tmp = stp
                                    BoadFileModule.TFDT_Update(tmp)
                                    stp = tmp
                                    If i = 4 Then
                                        krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 3
                                        ' Slot 4 keeps the aperture of the first pad found; later
                                        ' pads are still removed.
                                        If pv.DC(i) = 0S Then pv.DC(i) = BoadFileModule.TFDT.DCD
                                    ElseIf i = 5 Then
                                        ' In the 61–90 and 91–120 groups the slot is chosen by the
                                        ' pad aperture's DC_TBL type. Type 2, 5 or 6 goes to slot
                                        ' 5 with layer code 1; anything else, including a code not
                                        ' in DC_TBL, goes to slot 6 with code 2. A later pad
                                        ' overwrites an earlier one.
                                        flg = False
                                        For j = 1 To BoadFileModule.DC_TBL_MAX()
                                            If BoadFileModule.DC_TBL(j).cd = BoadFileModule.TFDT.DCD Then
                                                If (BoadFileModule.DC_TBL(j).typ = 2S) Or (BoadFileModule.DC_TBL(j).typ = 5S) Or (BoadFileModule.DC_TBL(j).typ = 6S) Then
                                                    flg = True
                                                Else
                                                End If
                                                Exit For
                                            End If
                                        Next j
                                        If flg Then
                                            krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 1
                                            pv.DC(5) = BoadFileModule.TFDT.DCD
                                        Else
                                            krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 2
                                            pv.DC(6) = BoadFileModule.TFDT.DCD
                                        End If
                                    Else
                                        flg = False
                                        For j = 1 To BoadFileModule.DC_TBL_MAX()
                                            If BoadFileModule.DC_TBL(j).cd = BoadFileModule.TFDT.DCD Then
                                                If (BoadFileModule.DC_TBL(j).typ = 2S) Or (BoadFileModule.DC_TBL(j).typ = 5S) Or (BoadFileModule.DC_TBL(j).typ = 6S) Then
                                                    flg = True
                                                Else
                                                End If
                                                Exit For
                                            End If
                                        Next j
                                        If flg Then
                                            krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 1
                                            pv.DC(5) = BoadFileModule.TFDT.DCD
                                        Else
                                            krx.L(FileLyoutModule.Pcnv(DC).PNo + 1) = 2
                                            pv.DC(6) = BoadFileModule.TFDT.DCD
                                        End If
                                    End If
                                End If
                            End If
stp_MT02:
                            stp = stp + 1
                        Loop
                    End If
stp_MT001:
                Next DC
            End If
AA_MT001:

        Next
        ' Searches for an existing stack whose eight slots and NTH all equal pv's; a match
        ' supplies its SCD.
        flg = False
        For tmp = 1 To BoadFileModule.ST_TABL(0).SCD
            j = 0
            For i = 0 To 7
                ' j counts the leading slots that agree, so j = 8 only when all eight match.
                If pv.DC(i) <> BoadFileModule.ST_TABL(tmp).DC(i) Then Exit For
                j = j + 1
            Next i
            If (j = 8) And (pv.NTH = BoadFileModule.ST_TABL(tmp).NTH) Then flg = True : ptl = BoadFileModule.ST_TABL(tmp).SCD : Exit For
        Next
        If flg = False Then
            ' With no match, pv is added to the board's Stack and ptl is read from the ST_TABL
            ' entry at index ST_TABL(0).SCD.
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Stack.Add(pv)
            ptl = BoadFileModule.ST_TABL(BoadFileModule.ST_TABL(0).SCD).SCD
        End If
        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = ptl
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = 0S
        ' The land entry sits on layer 272 regardless of Lno, and its DCD holds the stack number
        ' rather than an aperture.
        BoadFileModule.TFDT.IID = 8S
        BoadFileModule.TFDT.L = 272S
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = 1S
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.RID = 1S
        BoadFileModule.TFDT.typ = 13S
        BoadFileModule.TFDT.R0 = cx : BoadFileModule.TFDT.R1 = cy

        ' GETFIELD_TFDT loads TFDT's fields into WW1(0); L(0), L(1) and the per-layer codes are
        ' then set there, and PUTFIELD_TFDT writes them back.
        WW1(0).Initialize()
        GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
        WW1(0).L(0) = Lno
        WW1(0).L(1) = Lno2
        ' L(2) onward mirrors krx, one code per layout layer.
        For i = 1 To BoadFileModule.PL_TBL(0).PNo - 1
            WW1(0).L(i + 1) = krx.L(i + 1)
        Next i
        PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
        BoadFileModule.TFDT_set(EP, CNT, 272)
    End Sub
    ''' <summary>
    ''' Appends text as two entries on layer Lno with POJ 1. The first is a typ 6 header (RID 2)
    ''' with position, angle, h, w and s in R(0) to R(5) and mr in L(0). The second is a typ 7 entry
    ''' (RID 4) holding the characters.
    ''' </summary>
    Private Sub TextCnv(ByVal Lno As Integer, ByRef EP As Single, ByRef CNT As Short, ByVal Dcode As Short, ByVal x As Double, ByVal y As Double, ByVal ang As Double, ByVal w As Double, ByVal h As Double, ByVal s As Double, ByVal Str As String, ByVal mr As Byte)
        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = Dcode
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = 0S
        BoadFileModule.TFDT.IID = 2S
        BoadFileModule.TFDT.L = Lno
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = 1S
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.RID = 2S
        BoadFileModule.TFDT.typ = 6S
        WW1(0).Initialize()
        GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
        WW1(0).R(0) = x : WW1(0).R(1) = y
        WW1(0).R(2) = ang :
        ' R(3) receives h and R(4) receives w, the reverse of the parameter order.
        WW1(0).R(3) = h : WW1(0).R(4) = w : WW1(0).R(5) = s
        WW1(0).L(0) = mr : WW1(0).L(1) = -1 : WW1(0).L(2) = 0
        PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
        BoadFileModule.TFDT_set(EP, CNT, Lno)

        BoadFileModule.TFDT.Initialize()
        BoadFileModule.TFDT.flg = 1S
        BoadFileModule.TFDT.DCD = Dcode
        BoadFileModule.TFDT.GNO = 0S
        BoadFileModule.TFDT.HZOK = 0S
        BoadFileModule.TFDT.IID = 2S
        BoadFileModule.TFDT.L = Lno
        BoadFileModule.TFDT.Lzok = 0S
        BoadFileModule.TFDT.POJ = 1S
        BoadFileModule.TFDT.psg = 0S
        BoadFileModule.TFDT.SGN = 99S
        BoadFileModule.TFDT.RID = 4S
        BoadFileModule.TFDT.typ = 7S

        WW1(0).Initialize()
        GETFIELD_TFDT(BoadFileModule.TFDT, WW1(0))
        ' Each character is stored as its Asc code in c and followed by a 0 terminator, so c needs
        ' Length + 1 slots; an empty string stores only c(0) = 0.
        For j As Integer = 1 To Str.Length
            WW1(0).c(j - 1) = Asc(Mid(Str, j, 1))
        Next
        WW1(0).c(Str.Length) = 0
        PUTFIELD_TFDT(BoadFileModule.TFDT, WW1(0))

        BoadFileModule.TFDT_set(EP, CNT, Lno)


    End Sub

End Class
