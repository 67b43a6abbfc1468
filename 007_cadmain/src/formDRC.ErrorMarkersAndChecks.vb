' Runs two kinds of design-rule check over the extent of the first flagged layer and turns the
' results into drawable error markers. ExecDRC2 and ExecDRC3 fill a parameter block (DPP(0) or
' DPPSP) with that extent, the rule values and the layer masks, and start the check through
' bgStart. They then collect error shapes into DREED and error positions into DREPD through
' DRCCHK_FREE. The shapes go to TFDT_BDRCERR_set, which appends them as records on the error
' layer, registers undo and redraws the new range, while the positions are stored in ErrPos under
' a string key. Check and SetEN help callers report error codes and keep a running error count.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports System
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DS = DataSetLibrary.DataSet
Partial Public Class formDRC
    Inherits System.Windows.Forms.Form
#Region "大域変数定義"
#End Region

    ''' <summary>
    ''' Writes ecnt error records from DREED as new entities on layer ELay, all drawn with one
    ''' circular aperture; segments become lines, full circles become circles, and other arcs become
    ''' an arc record followed by a record holding the arc's two end points.
    ''' </summary>
    Private Sub TFDT_BDRCERR_set(ByRef DREED() As Common.DRC_ERRDT_MODULE.DRC_ERRDT, ByRef ecnt As Single, ByRef ELay As Short)
        Dim er1 As TFIndex
        Dim ix As Short
        Dim cnt1 As Short
        Dim dcd As Short
        Dim DCCD As Short
        Dim Lq As Single
        Dim i As Integer
        Dim cmd As Short
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim Bf As Integer
        Dim En As Integer
        Dim ln As Integer
        Dim udt(0) As Common.TFDATA_MODULE.TFDATA

        '削除登録 とりあえず暫定対応
        BTFDT = TFDT

        '＊＊＊＊＊＊＊＊＊コマンド　ＯＰＴＩＯＮ＊＊＊＊＊＊＊＊＊＊＊＊＊
        Call CF_TFDT_SET(1, cmd)
        ' A cmd of 2 from the option step cancels the command before any record is written.
        If cmd = 2 Then
            Call COMMAND_CANCEL(cmd)
            Exit Sub
        End If
        ''＊＊＊＊＊＊＊＊＊コマンド　ＯＰＴＩＯＮ＊＊＊＊＊＊＊＊＊＊＊＊＊

        TFDT = BTFDT  '復元
        ' These fields, plus DCD below, stay the same for every record written in the loop; only
        ' RID, typ and R change per record.
        TFDT.flg = 1
        TFDT.IID = 2
        TFDT.L = ELay
        TFDT.POJ = 1
        TFDT.GNO = 0
        TFDT.SGN = 99
        TFDT.Lzok = 0
        TFDT.HZOK = 0
        TFDT.psg = 0
        Lq = 9999
        dcd = 0
        DCCD = 0
        ' Picks the typ 0 aperture with code under 10000 and the smallest nonzero R(0), while
        ' tracking the largest code seen; for example, R(0) values of 0.2, 0 and 0.15 pick the
        ' 0.15 entry.
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).cd > DCCD Then DCCD = DC_TBL(i).cd
            If DC_TBL(i).cd < 10000 Then
                If DC_TBL(i).typ = 0 Then
                    If DC_TBL(i).R(0) = 0 Then
                        GoTo CONTINUE_NEXT1
                    End If

                    If DC_TBL(i).R(0) < Lq Then
                        Lq = DC_TBL(i).R(0)
                        dcd = CShort(i)
                    End If
                End If
            End If
CONTINUE_NEXT1:
        Next
        If dcd > 0 Then
            ix = DC_TBL(dcd).cd
        Else
            ' With no usable aperture, a circle of size 0.1 is added under a new code: 11000 when
            ' every code is below that, otherwise one above the largest, so 11999 gives 12000.
            If DCCD < 11000 Then
                DCCD = 11000
            Else
                DCCD = DCCD + 1
            End If
            Dim Sd() As Single = {0.1}
            ' Extends the size array to six entries; the value 0.1 is kept and the five added
            ' entries are zero.
            ReDim Preserve Sd(5)
            Call DS.ActiveBoardFile().Apt.Add(DCCD, ShapeType.Circle, Sd)
            ix = DCCD
        End If
        TFDT.DCD = ix

        ' Set SP and CP for the current board file
        Call DS.ActiveBoardFile().TFDT_SOU_set(ELay)

        er1 = TF_IX(CInt(ELay))

        ' Writing starts at the layer's end position EP with its count CNT, and DO_ST keeps that
        ' start so the new range can be redrawn.
        Lq = er1.EP
        er1 = TF_IX(CInt(ELay))
        cnt1 = er1.CNT
        DO_ST(1) = Lq   'Commandモ-ド引継桁
        For Bf = 0 To CInt(ecnt - 1)
            If DREED(Bf).TYP = 0 Then
                TFDT.RID = 1
                TFDT.typ = 1
                TFDT.R(4) = 0
                For i = 0 To 3
                    TFDT.R(i) = DREED(Bf).R(i)
                Next

                ' Save the temporary entity to string file and low database record
                Call TFDT_set(Lq, cnt1, 0)
            Else
                ' Equal start and end angles, or a span of exactly 2π, are treated as a full
                ' circle.
                If (DREED(Bf).R(3) = DREED(Bf).R(4)) Or (Math.Abs(DREED(Bf).R(3) - DREED(Bf).R(4)) = 6.28318530717958) Then
                    TFDT.RID = 1
                    TFDT.typ = 3
                    For i = 0 To 4
                        TFDT.R(i) = DREED(Bf).R(i)
                    Next

                    ' Save the temporary entity to string file and low database record
                    Call TFDT_set(Lq, cnt1, 0)
                Else
                    TFDT.RID = 2
                    TFDT.typ = 4
                    For i = 0 To 4
                        TFDT.R(i) = DREED(Bf).R(i)
                    Next

                    ' Save the temporary entity to string file and low database record
                    Call TFDT_set(Lq, cnt1, 0)
                    ' Second record for the same arc, holding its start and end points computed as
                    ' center plus radius times cos/sin; for example, center (0,0), radius 1 and
                    ' angles 0 and π/2 give (1,0) and (0,1).
                    TFDT.RID = 4
                    TFDT.typ = 5
                    x1 = TFDT.R(0) + TFDT.R(2) * Math.Cos(TFDT.R(3))
                    y1 = TFDT.R(1) + TFDT.R(2) * Math.Sin(TFDT.R(3))
                    x2 = TFDT.R(0) + TFDT.R(2) * Math.Cos(TFDT.R(4))
                    y2 = TFDT.R(1) + TFDT.R(2) * Math.Sin(TFDT.R(4))
                    TFDT.R(0) = x1
                    TFDT.R(1) = y1
                    TFDT.R(2) = x2
                    TFDT.R(3) = y2

                    ' Save the temporary entity to string file and low database record
                    Call TFDT_set(Lq, cnt1, 0)
                End If
            End If
        Next

        ' Save End informationg to high database record
        Call DS.ActiveBoardFile().Tfix.SetEP_CNT(ELay, Lq, cnt1, 0)
        ' The redraw range ends at the entry before the Lq stored as the layer's new end.
        DO_EN(1) = Lq - 1

        '取り消し登録
        If SEL_SP(0) = 0 Then
            ' With no selection, only the added records are journaled and registered for undo.
            Call JOURNAL_PUT("DRC", -1, 1)
            Call UNDO_REG_ADD(1)
        Else
            ' With a selection, flg is cleared on each record in every selected range from
            ' SEL_SP(n) to SEL_EP(n).
            For Bf = 1 To SEL_SP(0)
                ln = SEL_SP(Bf)
                For En = ln To SEL_EP(Bf)
                    udt(0) = TF_DT(En)
                    ' A header record (IID 9) is not cleared; setting En to R(0) - 1 makes the
                    ' loop continue at the position held in R(0).
                    If udt(0).IID = 9 Then 'ヘッダデータの時
                        udt(0) = TF_DT(En)
                        En = udt(0).R(0) - 1
                    Else  '2003.4.18
                        Call DS.ActiveBoardFile().Tfdt.Setflg(En, 0)
                    End If
                Next
            Next

            ' When errors were written, the change is journaled as delete plus add; otherwise it
            ' is journaled as delete only.
            If (ecnt > 0) Then
                Call JOURNAL_PUT("DRC", SEL_SP(0), 1)
                Call UNDO_REG_DELADD(SEL_SP(0), 1)
            Else
                Call JOURNAL_PUT("DRC", SEL_SP(0), -1)
                Call UNDO_REG_DEL(SEL_SP(0))
            End If
        End If
        ' /////////////////////////////////////////////////////////////////////////////////////

        RP_TBL(0).p(0) = 0 '1989+80
        ' Redraws block 0 over the range from DO_ST(1) to DO_EN(1).
        RP_TBL(0).p(1) = DO_ST(1)
        RP_TBL(0).p(2) = DO_EN(1)
        Call CDISP_BLOCK(0, 1, 0.0, 0.0, 0)
        '２７／１／５　追加　flg クリアしてしまっていた！！！
        TFDT_UPDATE_SW(Surface) = 1

    End Sub


    ''' <summary>
    ''' Sets F when RT is nonzero; for a nonzero er, it shows a message titled hd and returns False.
    ''' Codes -1, -2 and -3 have their own resource text, and any other nonzero code shows an empty
    ''' message.
    ''' </summary>
    Private Function Check(ByRef RT As Integer, ByRef F As Boolean, ByRef er As Integer, ByRef hd As String) As Boolean
        Dim Msg As String
        Msg = ""
        Check = True
        If RT <> 0 Then F = True
        If er <> 0 Then
            Select Case er
                Case -1
                    Msg = UpgradeUtility.ResourcesGetString(2097)
                Case -2
                    Msg = UpgradeUtility.ResourcesGetString(2546)
                Case -3
                    Msg = UpgradeUtility.ResourcesGetString(1829)
            End Select
            MsgBox(Msg, MsgBoxStyle.Exclamation, hd)
            Check = False
        End If
    End Function

    ''' <summary>
    ''' Keeps a running count in EN: a negative RT replaces it, and a non-negative RT is added while
    ''' EN is non-negative. A total reaching 32767 becomes -2 (for example, EN 32000 plus RT 800),
    ''' and once EN is negative, later non-negative RT values leave it unchanged.
    ''' </summary>
    Private Sub SetEN(ByVal RT As Integer, ByRef EN As Integer)
        If RT < 0 Then
            EN = CShort(RT)
        Else
            If EN >= 0 Then
                If (EN + RT) >= 32767 Then
                    EN = -2
                Else
                    EN = EN + CShort(RT)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs check 2 for rule id and returns its result, negated when the error buffer was filled; F
    ''' receives rt when it is negative, and 0 otherwise.
    ''' </summary>
    Private Function ExecDRC2(ByRef id As Short, ByRef F As Integer) As Integer
        Dim i As Integer
        Dim rt As Integer
        Dim xy As XY00

        ReDim _gap2(35, 10)
        ReDim _dcd2(35, 10)
        With DPP(0)
            ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)
            ' The first TF_IX entry in 1..errcol with flg 1 supplies the extent that bounds the
            ' check.
            For i = 1 To errcol '2004.03.19
                If TF_IX(i).flg = 1 Then Exit For
            Next i
            .R(0) = TF_IX(i).X1
            .R(1) = TF_IX(i).Y1
            .R(2) = TF_IX(i).X2
            .R(3) = TF_IX(i).Y2
            .R(4) = DRC2(id).ply(0)
            .R(5) = DRC2(id).ply(1)
            .R(6) = DRC2(id).stk(0)
            .R(7) = DRC2(id).stk(1)
            .R(8) = 2
            .R(9) = 1
            ' R(10) passes in the error buffer capacity; after bgStart it is read back as the
            ' number of error records.
            .R(10) = ErrBuf
            .R(11) = 0
            .R(12) = 0
            .R(13) = 0
            For i = 1 To errcol '2004.03.19
                .L1(i) = DRC2(id).lly(0, i) '2004.03.19
                .L2(i) = DRC2(id).lly(1, i) '2004.03.19
            Next i '2004.03.19
        End With

        '2004.04.02
        For i = 0 To 35
            ' Every row gets the rule's gap in column 0 and a zero code.
            _gap2(i, 0) = DRC2(id).gap
            _dcd2(i, 0) = 0
        Next i


        rt = bgStart(2)
        ' Sizes both buffers to the reported count; DRCCHK_FREE fills them and returns how many
        ' position records exist, and DREPD is then trimmed to that number.
        ReDim_UTILITY.DoReDim(DREED, CInt(DPP(0).R(10)), False)
        ReDim_UTILITY.DoReDim(DREPD, CInt(DPP(0).R(10)), False)
        DRCPD = DRCCHK_FREE(DREED, DREPD)
        ReDim Preserve DREPD(DRCPD - 1)

        If rt < 0 Then
            F = rt
        Else
            F = 0
        End If

        ' Markers are written when errors were found, or when a selection exists so that its
        ' records get cleared and journaled even with no errors.
        If rt > 0 Or SEL_SP(0) > 0 Then
            Call TFDT_BDRCERR_set(DREED, DPP(0).R(10), DRC2(id).ERR_Renamed)
        End If

        DREED = Nothing

        For i = 0 To DRCPD - 1
            ' Positions are divided by 100000 and keyed as "2", the two-digit id, "0" and a
            ' five-digit index; for example, id 3 with the first entry gives 203000001.
            xy.X1 = DREPD(i).cx(0) / 100000
            xy.Y1 = DREPD(i).cy(0) / 100000
            xy.X2 = DREPD(i).cx(1) / 100000
            xy.Y2 = DREPD(i).cy(1) / 100000
            ErrPos("2" & Format(id, "00") & "0" & Format(i + 1, "00000")) = xy
        Next
        DREPD = Nothing

        ' A count equal to ErrBuf means the buffer filled, which is signalled by returning -rt.
        If DPP(0).R(10) = ErrBuf Then
            ExecDRC2 = -rt
        Else
            ExecDRC2 = rt
        End If

    End Function


    ''' <summary>
    ''' Follows the same flow as ExecDRC2 but uses the DPPSP block, check 3 and the error layer
    ''' chosen by Lay3.
    ''' </summary>
    Private Function ExecDRC3(ByRef id As Short, ByRef F As Integer) As Integer
        Dim rt As Integer
        Dim i As Short
        Dim xy As XY00

        ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)

        For i = 1 To errcol '2004.03.19
            If TF_IX(i).flg = 1 Then Exit For
        Next i

        ' Rule 18 first calls CppDrcTprSet, and rule 19 builds a DRCM map over the extent with
        ' five colours from clrChkINH before the check runs.
        If id = 18 Then
            Call DS.Instance().CppFacade.CppDrcTprSet()
        End If

        If id = 19 Then
            DRCM.R(0) = TF_IX(i).X1
            DRCM.R(1) = TF_IX(i).Y1
            DRCM.R(2) = TF_IX(i).X2
            DRCM.R(3) = TF_IX(i).Y2
            DRCM.m = 5
            DRCM.c(0) = clrChkINH(4)
            DRCM.c(1) = clrChkINH(0)
            DRCM.c(2) = clrChkINH(2)
            DRCM.c(3) = clrChkINH(6)
            DRCM.c(4) = clrChkINH(9)
            Call DRCCHK_SGMAP(DRCM,
                              FileLyoutModule.DRCG(0).gap,
                              FileLyoutModule.DRCG(0).DCD)
        End If

        DPPSP.Initialize()

        DPPSP.R(0) = TF_IX(i).X1
        DPPSP.R(1) = TF_IX(i).Y1
        DPPSP.R(2) = TF_IX(i).X2
        DPPSP.R(3) = TF_IX(i).Y2
        DPPSP.R(4) = DRC3(id).value(0)
        DPPSP.R(5) = DRC3(id).value(1)
        DPPSP.R(6) = ErrBuf
        DPPSP.msk = DRC3(id).CHK

        ' Unlike ExecDRC2, the layer masks here are copied starting from index 0.
        For i = 0 To errcol
            DPPSP.L1(i) = DRC3(id).lly(0, i)
            DPPSP.L2(i) = DRC3(id).lly(1, i)
        Next

        'DRC間隙マップクリアー

        Call DS.Instance().CppFacade.CppDrcPgs_Reset(0)

        ' SafeDraw on work_dw's display stays set while the check runs and the results are
        ' collected, and is cleared afterward.
        My.Forms.work_dw.Disp.SafeDraw = True
        rt = bgStart(3)

        ReDim_UTILITY.DoReDim(DREED, CInt(DPPSP.R(6)), False)
        ReDim_UTILITY.DoReDim(DREPD, CInt(DPPSP.R(6)), False)
        DRCPD = DRCCHK_FREE(DREED, DREPD)
        My.Forms.work_dw.Disp.SafeDraw = False
        ReDim Preserve DREPD(DRCPD - 1)

        If rt < 0 Then
            F = rt
        Else
            F = 0
        End If

        If rt > 0 Or SEL_SP(0) > 0 Then
            Call TFDT_BDRCERR_set(DREED, DPPSP.R(6), DRC3(id).ErrLay(Lay3))
        End If

        DREED = Nothing

        For i = 0 To DRCPD - 1
            xy.X1 = DREPD(i).cx(0) / 100000
            xy.Y1 = DREPD(i).cy(0) / 100000
            xy.X2 = DREPD(i).cx(1) / 100000
            xy.Y2 = DREPD(i).cy(1) / 100000
            ' The key is "3", the two-digit id, Lay3 as text and a five-digit index.
            ErrPos("3" & Format(id, "00") & CStr(Lay3) & Format(i + 1, "00000")) = xy
        Next
        DREPD = Nothing

        ' As in ExecDRC2, a filled buffer is signalled by negating the result.
        If DPPSP.R(6) = ErrBuf Then
            ExecDRC3 = -rt
        Else
            ExecDRC3 = rt
        End If

    End Function


End Class
