' Builds offset outline pieces for a shape-table entry, copies figure records across a rectangular
' grid, and runs a panel that maps file names or extensions to layer numbers. RinMake2 finds the
' DC_TBL entry whose cd matches, derives an offset from RinW, and turns one RinTbl1 segment into
' RinTbl0 rows through the external width routines. SRPUT and SR2PUT read records into the shared
' TFDT buffer, shift their coordinates and hand them to TFDT_set, then write the updated position
' and count back with SetEP_CNT. The Cmd_EXT handler edits LFIL, loads it or saves it as
' comma-separated lines, and applies it to S_DT. CMD_NO, TBL_NO and HEN_FLG carry state between
' button clicks and the later save through FIL_EXT_PUT.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' HEN_FLG becomes 1 when the list is loaded, rebuilt or shrunk, and while nonzero the close
    ''' and apply buttons call FIL_EXT_PUT. TBL_NO holds the LFIL index read from the fourth column
    ''' of the selected list row.
    ''' </summary>
    Private CMD_NO, TBL_NO, HEN_FLG As Byte                                 'CMD_NO:実行ボタン番号  

    '-------------------------------------------------------------------------------
    '   輪郭の作成　flg=1 外側  flg=2 中央 flg=1 内側
    '-------------------------------------------------------------------------------
    Private Function RinMake2(ByVal p As Single, ByVal flg As Short, ByVal cd As Short) As Short
        ' RinTbl0 is sized through ReDimRinTbl0 before the lookup, so this also happens when the
        ' function returns -1 or -2.
        Call ReDimRinTbl0(0, 20, 6)
        Dim lx1, ly1, lx2, ly2, lx5, ly5 As Integer
        Dim rar(,) As Integer
        Dim tpx, tpy, tpr As Single
        Dim n1 As Integer

        Dim AC As Common.Structures_MODULE.VecTblN
        Dim i0 As Integer
        ' DC_TBL(0).cd holds the entry count. The loop stops at the first entry whose cd equals
        ' the requested cd and leaves its index in n1. If nothing matches, n1 and tpx both stay 0.
        For i0 = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd   'S001002 2008.07.23
            If cd = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).cd Then
                n1 = i0
                ' Only the low four bits of typ pick the case. For flg 1 the offset is the size
                ' minus half of RinW; for any other flg it is the size plus half. Example:
                ' R(0)=0.5 and RinW=0.2 give tpx 0.4 for flg 1 and 0.6 otherwise.
                Select Case DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).typ Mod 16
                    Case 0
                        If flg = 1 Then
                            ' For flg 1 a size below RinW returns -1, since the offset would then
                            ' fall below RinW/2.
                            If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) < RinW Then
                                RinMake2 = -1
                                Exit Function
                            Else
                                tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) - RinW / 2
                            End If
                        Else
                            tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) + RinW / 2
                        End If
                    Case 1, 3, 4
                        If flg = 1 Then
                            ' Both R(0) and R(1) must reach RinW; if either is smaller, the
                            ' function returns -1.
                            If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) < RinW Or DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(1) < RinW Then
                                RinMake2 = -1
                                Exit Function
                            Else
                                tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) - RinW / 2
                                tpy = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(1) - RinW / 2
                            End If
                        Else
                            tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) + RinW / 2
                            tpy = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(1) + RinW / 2
                        End If
                    Case 8
                        If flg = 1 Then
                            If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) < RinW Then
                                RinMake2 = -1
                                Exit Function
                            Else
                                tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) - RinW / 2
                            End If
                        Else
                            tpx = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(0) + RinW / 2
                        End If
                        tpy = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(1)
                        tpr = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i0).R(2)
                End Select
                Exit For
            End If
        Next
        ' rar receives four output rows of five values from the width routines. Those rows are
        ' then unpacked into RinTbl0 rows 0 to 3.
        ReDim rar(0 To 3, 0 To 4)
        ' RinTbl1(0, p) selects how segment p is read. 0 is read as a line from (1,2) to (3,4). 1
        ' passes values 1 to 3 plus values 4 and 5 converted from radians. Any other value returns
        ' -2 and leaves RinTbl0 as sized.
        Select Case RinTbl1(0, p)                        '輪郭の始点を求める
            Case 0
                ' This test uses the full typ, not typ Mod 16, so only typ exactly 1 takes the
                ' second branch. tpx is passed multiplied by 100000.
                If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(n1).typ <> 1 Then
                    lx1 = RinTbl1(1, p) : ly1 = RinTbl1(2, p)                               '補正後の始点
                    lx2 = RinTbl1(3, p) : ly2 = RinTbl1(4, p)                               '補正後の終点
                    Call Common.Declare_Nclstd.PSCwdlin(lx1, ly1, lx2, ly2, tpx * 100000, 0, 0, rar)        'S002001 2008.12.08
                    ' Column 0 of each RinTbl0 row is a flag. Rows 0 and 2 get flag 1 and five
                    ' values from rar columns 0, 1, 4, 2, 3. Rows 1 and 3 get flag 0 and four
                    ' values from columns 0 to 3. Row 4 gets -1 after the last row, and the
                    ' function returns 4, the number of rows filled.
                    RinTbl0(0, 0) = 1
                    RinTbl0(0, 1) = rar(0, 0) : RinTbl0(0, 2) = rar(0, 1) : RinTbl0(0, 3) = rar(0, 4)            '補正終点
                    RinTbl0(0, 4) = rar(0, 2) : RinTbl0(0, 5) = rar(0, 3)                                         '元の終点
                    RinTbl0(1, 0) = 0
                    RinTbl0(1, 1) = rar(1, 0) : RinTbl0(1, 2) = rar(1, 1)
                    RinTbl0(1, 3) = rar(1, 2) : RinTbl0(1, 4) = rar(1, 3)
                    RinTbl0(2, 0) = 1
                    RinTbl0(2, 1) = rar(2, 0) : RinTbl0(2, 2) = rar(2, 1) : RinTbl0(2, 3) = rar(2, 4)
                    RinTbl0(2, 4) = rar(2, 2) : RinTbl0(2, 5) = rar(2, 3)
                    RinTbl0(3, 0) = 0
                    RinTbl0(3, 1) = rar(3, 0) : RinTbl0(3, 2) = rar(3, 1)
                    RinTbl0(3, 3) = rar(3, 2) : RinTbl0(3, 4) = rar(3, 3)
                    RinTbl0(4, 0) = -1
                    RinMake2 = 4
                Else
                    ' For typ 1 the segment ends go through COM_LINECV with half of R(1) as both
                    ' extra arguments. They are then multiplied by 100000 before PSCwdlin.
                    AC.x1 = RinTbl1(1, p) : AC.y1 = RinTbl1(2, p)
                    AC.x2 = RinTbl1(3, p) : AC.y2 = RinTbl1(4, p)
                    Call Common.Declare_Nclstd.COM_LINECV(AC, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(n1).R(1) / 2, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(n1).R(1) / 2)
                    lx1 = AC.x1 * 100000 : ly1 = AC.y1 * 100000
                    lx2 = AC.x2 * 100000 : ly2 = AC.y2 * 100000
                    Call Common.Declare_Nclstd.PSCwdlin(lx1, ly1, lx2, ly2, tpx * 100000, 0, 0, rar)        'S002001 2008.12.08
                    ' Here all four rows get flag 0 and four values each. They are wired so each
                    ' row ends where the next begins, and row 3 ends where row 0 begins, using the
                    ' ends of rar rows 1 and 3.
                    RinTbl0(0, 0) = 0
                    RinTbl0(0, 1) = rar(3, 2) : RinTbl0(0, 2) = rar(3, 3) : RinTbl0(0, 3) = rar(1, 0) : RinTbl0(0, 4) = rar(1, 1)
                    RinTbl0(1, 0) = 0
                    RinTbl0(1, 1) = rar(1, 0) : RinTbl0(1, 2) = rar(1, 1)
                    RinTbl0(1, 3) = rar(1, 2) : RinTbl0(1, 4) = rar(1, 3)
                    RinTbl0(2, 0) = 0
                    RinTbl0(2, 1) = rar(1, 2) : RinTbl0(2, 2) = rar(1, 3) : RinTbl0(2, 3) = rar(3, 0) : RinTbl0(2, 4) = rar(3, 1)
                    RinTbl0(3, 0) = 0
                    RinTbl0(3, 1) = rar(3, 0) : RinTbl0(3, 2) = rar(3, 1)
                    RinTbl0(3, 3) = rar(3, 2) : RinTbl0(3, 4) = rar(3, 3)
                    RinTbl0(4, 0) = -1
                    RinMake2 = 4
                End If
            Case 1
                lx1 = RinTbl1(1, p) : ly1 = RinTbl1(2, p)
                ' Multiplying by 18000/π turns radians into hundredths of a degree; for example
                ' π/2 gives 9000. The result is stored as an Integer.
                lx5 = RinTbl1(4, p) * 18000 / 3.141592653589793 : ly5 = RinTbl1(5, p) * 18000 / 3.141592653589793
                Call Common.Declare_Nclstd.PSCwdarc(lx1, ly1, lx5, ly5, RinTbl1(3, p), tpx * 100000, 0, rar)        'S002001 2008.12.08
                ' All four rar rows are stored with flag 1, in the same column order as rows 0 and
                ' 2 of the line case.
                RinTbl0(0, 0) = 1
                RinTbl0(0, 1) = rar(0, 0) : RinTbl0(0, 2) = rar(0, 1) : RinTbl0(0, 3) = rar(0, 4)
                RinTbl0(0, 4) = rar(0, 2) : RinTbl0(0, 5) = rar(0, 3)
                RinTbl0(1, 0) = 1
                RinTbl0(1, 1) = rar(1, 0) : RinTbl0(1, 2) = rar(1, 1) : RinTbl0(1, 3) = rar(1, 4)
                RinTbl0(1, 4) = rar(1, 2) : RinTbl0(1, 5) = rar(1, 3)
                RinTbl0(2, 0) = 1
                RinTbl0(2, 1) = rar(2, 0) : RinTbl0(2, 2) = rar(2, 1) : RinTbl0(2, 3) = rar(2, 4)
                RinTbl0(2, 4) = rar(2, 2) : RinTbl0(2, 5) = rar(2, 3)
                RinTbl0(3, 0) = 1
                RinTbl0(3, 1) = rar(3, 0) : RinTbl0(3, 2) = rar(3, 1) : RinTbl0(3, 3) = rar(3, 4)
                RinTbl0(3, 4) = rar(3, 2) : RinTbl0(3, 5) = rar(3, 3)
                RinTbl0(4, 0) = -1
                RinMake2 = 4
            Case Else
                RinMake2 = -2
        End Select
    End Function
	'-------------------------------------------------------------------------------
	'   SR節の図形の整列コピー処理
	'   rx,ry:整列コピー回数　dx:X方向移動量　dy:Y方向移動量
	'-------------------------------------------------------------------------------
	Private Sub SRPUT(ByVal rx As Integer, ByVal ry As Integer, ByVal dx As Single, ByVal dy As Single)
		Dim cnt1, mx, my As Integer
		Dim n As Short
		Dim ep1 As Single
		
		Dim px, py As Double
        Dim m1, m2 As Single
        Dim EP_Nxt As Single

		' m1 is the first record to copy, from mp, and m2 is the last, read once from EP_Save. The
		' range is therefore fixed before any copy is added.
		m1 = mp
		m2 = DataSetLibrary.FilePackage.BoadFileModule.EP_Save
		
		' Nothing happens for a one-cell grid, for two zero steps, or when m1 is not below m2.
		If rx <= 1 And ry <= 1 Then Exit Sub
		If System.Math.Abs(dx) <= 0 And System.Math.Abs(dy) <= 0 Then Exit Sub
		If m1 >= m2 Then Exit Sub
		
        ' ep1 and cnt1 start from the active layer's index entry. cnt1 is refreshed after every
        ' TFDT_set call, and both are written back once at the end.
        ep1 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).EP
        cnt1 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).CNT
        ' Cell (mx, my) is shifted by dx*(mx-1) and dy*(my-1), and cell (1,1) is skipped. Example:
        ' rx=3, ry=2, dx=10, dy=5 give five copies, at (0,5), (10,0), (10,5), (20,0) and (20,5).
        For mx = 1 To rx
            px = dx * (mx - 1)
            For my = 1 To ry
                If mx = 1 And my = 1 Then GoTo NEXT_RAR
                py = dy * (my - 1)
                ' Each cell rescans the range from m1 and reads each record again from TF_DT.
                ' Offsets are therefore measured from the original positions, not from the
                ' previous cell.
                EP_Nxt = m1
                Do
                    DataSetLibrary.FilePackage.BoadFileModule.TFDT = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(EP_Nxt)
                    ' Records with flg 0 or below are passed over without being copied.
                    If DataSetLibrary.FilePackage.BoadFileModule.TFDT.flg <= 0 Then GoTo NEXT_EP1    '削除データは無視する  2007.10.03
                    If DataSetLibrary.FilePackage.BoadFileModule.TFDT.IID = 9 Then
                        ' Jumps to the entry held in R(0); the increment at NEXT_EP1 undoes
                        ' the -1.
                        EP_Nxt = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) - 1
                        GoTo NEXT_EP1
                    End If
                    ' Only records whose L equals PUT_SOU_NO are copied.
                    If DataSetLibrary.FilePackage.BoadFileModule.TFDT.L <> PUT_SOU_NO Then GoTo NEXT_EP1
                    ' typ 1, 5 and 9 have both R(0),R(1) and R(2),R(3) shifted. typ 2, 3, 4 and 10
                    ' have only R(0),R(1) shifted. Any other typ is passed to TFDT_set unshifted.
                    Select Case DataSetLibrary.FilePackage.BoadFileModule.TFDT.typ
                        Case 1, 5, 9
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) + px
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) + py
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(2) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(2) + px
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(3) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(3) + py
                        Case 2, 3, 4, 10
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) + px
                            DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) + py
                    End Select
                    ' n is a Short passed to TFDT_set. cnt1 is copied in and read back so the
                    ' running count carries into the next call.
                    n = cnt1
                    Call DataSetLibrary.FilePackage.BoadFileModule.TFDT_set(ep1, n, 0)
                    cnt1 = n

                    ' The TpGet value for the current EP_Save goes into PD_Tbl only when the table
                    ' is empty or its last entry differs, so repeats in a row are not added.
                    PdW = TpGet(DataSetLibrary.FilePackage.BoadFileModule.EP_Save)
                    n = 0
                    If PD_Tbl.IO(0, 0) = 0 Then
                        n = 1
                    Else
                        If PdW <> PD_Tbl.IO(1, PD_Tbl.IO(0, 0)) Then n = 1
                    End If
                    If n = 1 Then										'前回の看板と違う時
                        ' When LPDC is 1, bit 0 of PdKind is set if it is clear. Otherwise 2 is
                        ' added only while PdKind is below 2.
                        If LPDC = 1 Then								'始点
                            If (PdKind Mod 2) = 0 Then PdKind = PdKind + 1
                        Else
                            If (PdKind \ 2) = 0 Then PdKind = PdKind + 2
                        End If
                        Call PD_Tbl.Add(LPDC, PdW, MenFlg)					'単純に登録
                    End If
' After a jump record, EP_Nxt moves to R(0). The loop ends as soon as EP_Nxt passes m2, including
' after a jump.
NEXT_EP1:
                    EP_Nxt = EP_Nxt + 1
                    If (EP_Nxt > m2) Then Exit Do
                Loop
NEXT_RAR:
            Next my
        Next mx
        ' The new ep1 and cnt1 are written to the active layer's index once, after every cell is
        ' done.
        Call CType(DataSetLibrary.DataSet.ActiveBaseFile.Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, ep1, cnt1, 0)       'S002001 2008.12.08
	End Sub
    '-------------------------------------------------------------------------------
    '   SR節の図形の整列コピー処理
    '   rx,ry:整列コピー回数　dx:X方向移動量　dy:Y方向移動量
    '-------------------------------------------------------------------------------
    Private Sub SR2PUT(ByVal rx As Integer, ByVal ry As Integer, ByVal dx As Single, ByVal dy As Single)
        Dim EP_Nxt As Single
        Dim ep1 As Single
        Dim cnt1, m, mx, my As Integer
        Dim n As Short
        Dim px, py As Double

        ' Unlike SRPUT, the copies here are driven by entries in PD_Tbl2 rather than a record
        ' range. An empty PD_Tbl2 ends the call at once.
        If rx <= 1 And ry <= 1 Then Exit Sub
        If dx = 0 And dy = 0 Then Exit Sub
        If PD_Tbl2.IO(0, 0) = 0 Then Exit Sub
        ep1 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).EP
        cnt1 = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO).CNT
        For mx = 1 To rx
            px = dx * (mx - 1)
            For my = 1 To ry
                If mx = 1 And my = 1 Then GoTo NEXT_RAR
                py = dy * (my - 1)

                ' Only entries with IO(0,m)=1 and IO(2,m)=1 start a copy, at the record number
                ' held in IO(1,m).
                For m = 1 To PD_Tbl2.IO(0, 0)
                    If PD_Tbl2.IO(0, m) <> 1 Then GoTo NEXT_SR1    '始点でない
                    If PD_Tbl2.IO(2, m) <> 1 Then GoTo NEXT_SR1    '２重線データでない
                    EP_Nxt = PD_Tbl2.IO(1, m)

                    ' Each walk steps over records with flg exactly 0, where SRPUT also skips
                    ' negative flg. An IID 9 record moves straight to R(0) with no -1, since no
                    ' increment follows. A record on PUT_SOU_NO is shifted and passed to TFDT_set.
                    ' The walk ends at the first record that is none of these.
                    Do
                        DataSetLibrary.FilePackage.BoadFileModule.TFDT = DataSetLibrary.FilePackage.BoadFileModule.TF_DT(EP_Nxt)
                        If DataSetLibrary.FilePackage.BoadFileModule.TFDT.flg = 0 Then      '削除データは無視する  2007.10.03
                            EP_Nxt = EP_Nxt + 1
                        ElseIf DataSetLibrary.FilePackage.BoadFileModule.TFDT.IID = 9 Then
                            EP_Nxt = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0)
                        ElseIf DataSetLibrary.FilePackage.BoadFileModule.TFDT.L = PUT_SOU_NO Then
                            Select Case DataSetLibrary.FilePackage.BoadFileModule.TFDT.typ
                                Case 1, 5, 9
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) + px
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) + py
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(2) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(2) + px
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(3) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(3) + py
                                Case 2, 3, 4, 10
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(0) + px
                                    DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) = DataSetLibrary.FilePackage.BoadFileModule.TFDT.R(1) + py
                            End Select
                            n = cnt1
                            Call DataSetLibrary.FilePackage.BoadFileModule.TFDT_set(ep1, n, 0)
                            cnt1 = n
                            ' RID 2 or 3 moves the walk to the next record. Any other RID ends
                            ' this chain after the current record has been passed to TFDT_set.
                            If DataSetLibrary.FilePackage.BoadFileModule.TFDT.RID = 2 Or DataSetLibrary.FilePackage.BoadFileModule.TFDT.RID = 3 Then
                                EP_Nxt = EP_Nxt + 1
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
NEXT_SR1:
                Next m
NEXT_RAR:
            Next my
        Next mx
        ' PD_Tbl2 is cleared after all cells, so another call does nothing until the table is
        ' filled again.
        Call PD_Tbl2.Clear()
        Call CType(DataSetLibrary.DataSet.ActiveBaseFile.Tfix, DataSetLibrary.FilePackage.TfixCollection).SetEP_CNT(DataSetLibrary.FilePackage.FileLyoutModule.ACT_SOU_NO, ep1, cnt1, 0)       'S002001 2008.12.08
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub Cmd_EXT_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_EXT_0.Click, Cmd_EXT_3.Click, Cmd_EXT_2.Click, Cmd_EXT_1.Click, Cmd_EXT_5.Click, Cmd_EXT_4.Click, Cmd_EXT_6.Click, Cmd_EXT_8.Click, Cmd_EXT_7.Click
        ' Index is the position of the clicked button within Cmd_EXT.
        Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(sender, Cmd_EXT)
        Dim j As Integer
        Dim i, m, p As Integer
        Dim s As String
        Dim sen As String
        Dim FO1 As Common.DialogUtility.OpenFileDialogEX
        Dim li As System.Windows.Forms.ListViewItem
        Dim swf As System.IO.StreamWriter

        Dim SFD1 As Common.DialogUtility.SaveFileDialogEX
        Dim FIL1 As FILData
        Dim lno As List(Of Byte)

        FO1 = New Common.DialogUtility.OpenFileDialogEX
        SFD1 = New Common.DialogUtility.SaveFileDialogEX

        ' Every nonzero Index is stored in CMD_NO. All buttons except 0, 4, 5 and 8 lock the nine
        ' buttons until FIL7 or Command1 unlocks them.
        If Index <> 0 Then
            If Not (Index = 4) And Not (Index = 5) And Not (Index = 8) Then
                For i = 0 To 8
                    Cmd_EXT(i).Enabled = False
                Next
            End If
            CMD_NO = Index
        End If

        Select Case Index

            Case 0														'終了
                ' If FIL_EXT_CHECK returns True, the user is asked, and answering No keeps the
                ' panel open. Otherwise changes are saved when HEN_FLG is set, and both panels are
                ' hidden.
                If FIL_EXT_CHECK() Then
                    If MsgBox(Common.UpgradeUtility.ResourcesGetString(5487), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5360)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                If HEN_FLG <> 0 Then Call FIL_EXT_PUT()
                File_EXT.Visible = False
                File_EXT2.Visible = False
                Exit Sub

                '選択項目を入力データに反映させる
                '新規追加であれば追加する

            Case 1, 7                                        '追加修正　
                ' Shows the edit panel at (0,150), and the buttons stay locked while it is open.
                File_EXT2.Visible = True
                File_EXT2.Left = 0
                File_EXT2.Top = 150
                ' For the edit button, the first selected row fills the three boxes, its fourth
                ' column sets TBL_NO, and the row is deselected. With no selection the code jumps
                ' to FIL7, which closes the panel again.
                If Index = 7 Then                                   '修正ボタン
                    p = 0

                    For i = 1 To ListView1.Items.Count
                        If ListView1.Items.Item(i - 1).Selected = True Then
                            li = ListView1.Items.Item(i - 1)
                            ListView1.Items.Item(i - 1).Selected = False

                            Txt11.Text = li.Text
                            Txt12.Text = li.SubItems(1).Text
                            Txt13.Text = li.SubItems(2).Text
                            s = li.SubItems(3).Text
                            TBL_NO = Val(s)
                            p = 1
                            Exit For
                        End If
                    Next
                    If p = 0 Then
                        GoTo FIL7
                    End If
                Else                                                    '追加ボタン
                    Txt11.Text = ""
                    Txt12.Text = ""
                    Txt13.Text = ""
                End If
                Txt11.Focus()
                Exit Sub

            Case 2                                        '個人ファイル指定

                ' A chosen file is read by FIL_EXT_GET and HEN_FLG marks the list as changed.
                ' Cancel or an empty name goes to FIL7.
                FO1.Title = Common.UpgradeUtility.ResourcesGetString(9179)
                FO1.Filter = Common.UpgradeUtility.ResourcesGetFilter(9178)
                FO1.FileName = ""
                FO1.CheckFileExists = True
                If FO1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then GoTo FIL7
                If Len(FO1.FileName) = 0 Then GoTo FIL7
                s = FO1.FileName
                Call FIL_EXT_GET(s)
                HEN_FLG = 1

            Case 3                                        '個人プロフィール保存
                SFD1.Title = Common.UpgradeUtility.ResourcesGetString(9310)
                SFD1.Filter = Common.UpgradeUtility.ResourcesGetFilter(9178)
                SFD1.DefaultExt = "EXF"
                SFD1.FileName = ""
                SFD1.CheckPathExists = True
                If SFD1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then GoTo FIL7
                If Len(SFD1.FileName) = 0 Then GoTo FIL7
                s = SFD1.FileName
                ' Writes one line per LFIL entry: number, trimmed name and trimmed extension,
                ' joined by commas, for example 3,ABC,GBR.
                swf = New System.IO.StreamWriter(s)
                For Each FIL1 In LFIL
                    swf.WriteLine(FIL1.LNO.ToString & "," & FIL1.FNM.Trim & "," & FIL1.EXT.Trim)
                Next
                swf.Close()
                swf.Dispose()

            Case 4, 5                                        '単体モード
                p = 0

                ' Applying the list needs at least one entry and rejects two entries that share an
                ' LNO. Either failure shows a message and returns with the buttons untouched.
                If LFIL.Count = 0 Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(2105), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If

                '-----------2003/05/08_S
                lno = New List(Of Byte)
                ' lno collects each LNO already seen, so a repeat is found by IndexOf.
                For Each FIL1 In LFIL
                    If lno.IndexOf(FIL1.LNO) <> -1 Then
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(9311), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                        Exit Sub
                    Else
                        lno.Add(FIL1.LNO)
                    End If
                Next

                '-----------2003/05/08_E

                For j = 1 To DISP_MAX
                    ' Slots with NO of 0 or below are empty and are skipped. Button 4 compares the
                    ' upper-cased extension; button 5 compares the upper-cased file name without
                    ' its last extension.
                    If S_DT(j).NO <= 0 Then GoTo FIL3                           '空白

                    If Index = 4 Then
                        s = Common.FileUtility.GetFileExtention(S_DT(j).FIL)
                    Else
                        s = Common.FileUtility.GetFileName(S_DT(j).FIL)
                        ' InStrRev finds the last dot, and the test i > 1 keeps a name such as
                        ' .ABC whole instead of cutting it to nothing.
                        i = InStrRev(s, ".")

                        If i > 1 Then s = Microsoft.VisualBasic.Left(s, i - 1)
                    End If
                    s = UCase(s)
                    For Each FIL1 In LFIL
                        ' The first matching LFIL entry wins. For button 5, a name starting with *
                        ' also matches when the rest appears anywhere in the file name; for
                        ' example, *AB matches XABY.
                        If Index = 4 And Not s = FIL1.EXT.ToUpper() Then GoTo FIL2
                        If Index = 5 And Not s = FIL1.FNM.ToUpper() Then
                            If Microsoft.VisualBasic.Left(FIL1.FNM.ToUpper(), 1) <> "*" Then GoTo FIL2
                            sen = Microsoft.VisualBasic.Right(FIL1.FNM.ToUpper(), Len(FIL1.FNM.ToUpper()) - 1)
                            If InStr(s, sen) < 1 Then GoTo FIL2
                        End If

                        ' A match replaces the slot's NO with the entry's LNO, then refreshes its
                        ' layer and layer name. p records that at least one slot changed.
                        S_DT(j).NO = FIL1.LNO
                        S_DT(j).ZOK = GetLayerZnoFromNo(S_DT(j).NO)
                        S_DT(j).ZOKNM = " " & DataSetLibrary.DataSet.Instance.Atr.LayerName(S_DT(j).ZOK)   'S002001 2008.12.08
                        p = 1
                        GoTo FIL3
FIL2:
                    Next
FIL3:
                Next j
                ' With no match, a message is shown and the panel stays open, leaving S_DT as it
                ' was.
                If p = 0 Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(466), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    Exit Sub
                End If
                ' Resets V1 to 0 and calls V1_Change, then hides File_EXT and saves the list when
                ' HEN_FLG is set.
                V1.Value = 0
                V1_Change(0)
                File_EXT.Visible = False
                If HEN_FLG <> 0 Then Call FIL_EXT_PUT()

            Case 6                                        'ファイル名をリストから選択する
                p = 0
                ' If no S_DT slot is in use, a message is shown and LFIL is left untouched.
                For j = 1 To DISP_MAX
                    If S_DT(j).NO > 0 Then p = 1 : Exit For
                Next
                If p = 0 Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(9177), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                    GoTo FIL7
                End If

                ' Rebuilds LFIL from scratch out of every used slot, splitting the file name into
                ' name and extension, with the slot's NO as the number.
                ListView1.Items.Clear()
                LFIL.Clear()
                p = 0
                For j = 1 To DISP_MAX
                    If S_DT(j).NO > 0 Then
                        p = p + 1
                        s = Common.FileUtility.GetFileName(S_DT(j).FIL)
                        LFIL.Add(New FILData(Common.FileUtility.GetFileNameNoExt(s), Common.FileUtility.GetFileExtention(s), S_DT(j).NO))
                    End If
                Next
                Disp_File_EXT()
                HEN_FLG = 1

            Case 8
                ' Each selected row's LFIL entry, found through its fourth column, is first
                ' blanked rather than removed, so the indexes read from the other rows stay valid.
                For m = 1 To ListView1.Items.Count
                    If ListView1.Items.Item(m - 1).Selected = True Then
                        li = ListView1.Items.Item(m - 1)
                        TBL_NO = Val(li.SubItems(3).Text)
                        LFIL.Item(TBL_NO) = New FILData("", "", 0)
                    End If
                Next
                p = LFIL.Count
                ' Blank entries are then removed walking backwards, so RemoveAt does not shift
                ' entries that are still to be checked.
                For m = LFIL.Count - 1 To 0 Step -1
                    FIL1 = LFIL.Item(m)
                    If FIL1.LNO = 0 And LFIL.Item(m).FNM = "" And LFIL.Item(m).EXT = "" Then
                        LFIL.RemoveAt(m)
                    End If
                Next

                ' The list is redrawn and HEN_FLG set only if the count dropped. This button never
                ' locked the buttons, so it returns without FIL7.
                If Not p = LFIL.Count Then
                    Disp_File_EXT()
                    HEN_FLG = 1
                    Exit Sub
                End If
                Exit Sub

        End Select
' Reached by the jumps on cancel or no selection, and at the end of buttons 2, 3, 4, 5 and 6.
' Hides the edit panel and re-enables all nine buttons.
FIL7:
        File_EXT2.Visible = False
        For i = 0 To 8
            Cmd_EXT(i).Enabled = True
        Next

        Exit Sub
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub F2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2.Enter

    End Sub

    Private Sub Txt11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt11.KeyPress
        ' Txt11 accepts digits only and blocks typing once it holds three characters. Backspace
        ' (8) and code 16 pass through, and Enter moves focus to Txt12.
        Dim c As Short = Asc(e.KeyChar)
        Select Case c
            Case 8, 16
                Exit Sub

            Case 13
                c = 0
                Txt12.Focus()
                Exit Sub

        End Select
        If (c < Asc("0") Or c > Asc("9")) Then
            e.Handled = True
            Exit Sub
        End If
        If Len(Txt11.Text) > 2 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub Txt12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt12.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        Select Case c
            Case 8, 16
                Exit Sub

            Case 13
                c = 0
                Txt13.Focus()
                Exit Sub

        End Select
        ' Control characters are blocked. Below, the ASCII characters " $ , . / : < > ? and \ are
        ' refused as well; a comma would add a field to the saved comma-separated line.
        If c > -1 And c < 32 Then
            e.Handled = True
            Exit Sub
        End If

        If c = 34 Or c = 36 Or c = 44 Or c = 46 Or c = 47 Or c = 58 Or c = 60 Or c = 62 Or c = 63 Or c = 92 Then e.Handled = True : Exit Sub
    End Sub

    Private Sub Txt13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt13.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        Select Case c
            Case 8, 16
                Exit Sub

            Case 13
                c = 0
                ' Enter moves focus to Command2.
                Command2.Focus()
                Exit Sub

        End Select
        If c > -1 And c < 32 Then c = 0 : Exit Sub

        ' Same refused set as Txt12, with * added.
        If c = 34 Or c = 36 Or c = 42 Or c = 44 Or c = 46 Or c = 47 Or c = 58 Or c = 60 Or c = 62 Or c = 63 Or c = 92 Then e.Handled = True : Exit Sub
    End Sub

    ''' <summary>
    ''' Closes the edit panel and re-enables the nine buttons, the same steps as FIL7.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim i As Integer

        File_EXT2.Visible = False

        For i = 0 To 8
            Cmd_EXT(i).Enabled = True
        Next
    End Sub


End Class
