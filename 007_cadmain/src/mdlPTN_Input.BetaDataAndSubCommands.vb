' Provides pattern-input helpers for the board editor: writing ratsnest lines to DXF, appending
' generated TF data to a layer with undo ranges, matching or creating a signal entry for the
' current RP_TBL, and turning a menu index into a pattern sub-command. Board data is reached
' through DataSetLibrary.DataSet.ActiveBoardFile() and module-wide tables such as TFDT, TF_IX,
' SigTbl and RP_TBL. TFDT_GenBeta keeps cm and cp between calls, so a sequence starts with F=1 (or
' F=-1, which only resets) and ends with F=0, which registers undo and shrinks the selection and
' undo arrays back to one slot.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary.FilePackage

Partial Module mdlPTN_Input
    ''' <summary>
    ''' Running count of selected ranges appended to SEL_SP/SEL_EP by TFDT_GenBeta; reset to 0 only
    ''' when F is 1 or -1, so it accumulates across the F=0 calls in between.
    ''' </summary>
    Private cm As Single
    ''' <summary>
    ''' Last F value of 1 or -1 given to TFDT_GenBeta; when it is -1, a later call without selected
    ''' ranges still runs the TF data setup branch.
    ''' </summary>
    Private cp As Integer

    '---------------------------------------------------------------------
    '   機能     : 
    '   返り値   : なし
    '   機能説明 : DXF出力(NET)
    '   備考     : 
    '---------------------------------------------------------------------
    Public Sub DXFNet(ByVal md As Integer, ByVal MirrorMd As Integer)

        Dim Ncnt As Long
        Dim i As Long

        ' The buffer has NETS(0).X+1 slots, and ntb(0) is passed so the facade fills the array
        ' from its first element.
        Dim ntb(CInt(NETS(0).X)) As RatsNest

        ' MirrorMd picks the overload: nonzero also passes the NETS layout plus top and bottom TF
        ' index arrays and their data. md=1 passes 0 as the sixth argument instead of 1, in both
        ' branches.
        If MirrorMd = 0 Then
            If md = 1 Then      '選択パターンマスク
                Ncnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, ntb(0), 1S, 0S, 0S, NET_PREC, sgnl)
            Else
                Ncnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, ntb(0), 1S, 0S, 1S, NET_PREC, sgnl)
            End If
        Else
            If md = 1 Then
                Ncnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(FILE_LYOUT.S_NETS, ncol, cncol, ntb(0), 1S, 0S, 0S, NET_PREC, sgnl, DataSetLibrary.DataSet.ActiveBoardFile().Tfix.ToArray(), S_TF_DT, DataSetLibrary.DataSet.ActiveBoardFile().Bfix.ToArray(), S_BTF_DT)
            Else
                Ncnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(FILE_LYOUT.S_NETS, ncol, cncol, ntb(0), 1S, 0S, 1S, NET_PREC, sgnl, DataSetLibrary.DataSet.ActiveBoardFile().Tfix.ToArray(), S_TF_DT, DataSetLibrary.DataSet.ActiveBoardFile().Bfix.ToArray(), S_BTF_DT)
            End If
        End If

        ' A count of zero means no segments were returned, so nothing is written.
        If Ncnt = 0 Then Exit Sub

        'DXF OUT{NET}
        For i = 0 To Ncnt - 1
            ' Only entries whose fg is 1 are written, each as one line from (x1,y1) to (x2,y2).
            If ntb(i).fg = 1 Then
                DXF_line(ntb(i).x1, ntb(i).y1, ntb(i).x2, ntb(i).y2)
            End If
        Next

    End Sub

    '---------------------------------------------------------------------
    '   機能     : 
    '   返り値   : なし
    '   機能説明 : TF_DATベータ作成
    '   備考     : 20001219
    '---------------------------------------------------------------------
    Public Sub TFDT_GenBeta(ByVal mn As Integer, ByVal F As Integer, ByVal id As Single, ByVal dt() As TFDATA, ByVal ct As Long, ByVal ly As Integer, ByVal pct As Long, ByVal pdt() As RecTbl)

        Dim RP As Single
        Dim fn As Integer
        Dim FE As Integer
        Dim i As Long
        Dim msg As String

        ' Together with Resume Next at ER, any runtime error skips only the failing statement and
        ' execution continues with the next one.
        On Error GoTo ER      '0000 add 20010605 パターン編集中にエラー発生

        'sel path hensyuu
        If ((F = 1) Or (F = -1)) Then
            ' F=1 or F=-1 starts a new sequence: the range count is cleared and F is remembered in
            ' cp.
            cm = 0
            cp = F
        End If

        'UNDO
        If (F = -1) Then
            ' F=-1 only performs the reset above.
            Exit Sub
        End If

        ' Each pdt entry adds one range. For example, with cm=0 and pct=2, cm becomes 1 then 2,
        ' filling SEL_SP(1..2)/SEL_EP(1..2), and SEL_SP(0) is then set to 2 as the count.
        If (pct > 0) Then           '0000 add 20010702 UPD No.030

            '20001219 add****************************

            For i = 0 To pct - 1
                cm = cm + 1
                ReDim Preserve SEL_SP(cm)
                ReDim Preserve SEL_EP(cm)
                SEL_SP(cm) = pdt(i).bsr
                ' A ber of -1 means no end was given, so the end is found with GetOneBlock from
                ' the start bsr in the base file's TF data.
                If pdt(i).ber <> -1 Then
                    SEL_EP(cm) = pdt(i).ber
                Else
                    SEL_EP(cm) = GetOneBlock(DataSetLibrary.DataSet.ActiveBaseFile().Tfdt.ToArray(), pdt(i).bsr)
                End If
            Next

            '20001219 ad********************

            SEL_SP(0) = cm

            ' A result of 2 from the check cancels the command before any TF data is changed.
            DEL_FLG_CHECK(FE)
            If FE = 2 Then
                COMMAND_CANCEL(FE)
                Exit Sub
            End If

            'TF_DAT生成
            BTFDT = TFDT
            CF_TFDT_SET(1, FE)
            If FE = 2 Then
                COMMAND_CANCEL(FE)
                Exit Sub
            End If
            TFDT = BTFDT

            '20001219 upd 複数選択対応
            For i = 1 To cm
                ' Each selected range is passed to UpdateData with 0 after the setup succeeds.
                Call UpdateData(SEL_SP(i), SEL_EP(i), 0)
            Next

        ElseIf (F = 1) Or (cp = -1) Then

            BTFDT = TFDT
            CF_TFDT_SET(1, fn)
            If fn = 2 Then
                COMMAND_CANCEL(fn)
                Exit Sub
            End If
            TFDT = BTFDT

        End If

        '20001219 add****************
        ReDim Preserve DO_ST(id)
        ' DO_ST and DO_EN are grown to index id, keeping earlier entries, so each id can record
        ' its own start and end.
        ReDim Preserve DO_EN(id)
        '20001219 add****************

        'TF_DAT&TFINDEX更新**********
        fn = ly
        ' fn carries the layer into TFDT_SOU_set and ly is taken back from it; RP then starts at
        ' that layer's end pointer and fn holds its record count.
        Call DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(fn)
        ly = fn
        RP = TF_IX(ly).EP
        fn = TF_IX(ly).CNT

        '20001219**********************
        DO_ST(id) = RP
        '20001219**********************

        For i = 0 To ct - 1
            ' Each dt record is loaded into TFDT and written by TFDT_set at RP with the running
            ' count fn.
            TFDT = dt(i)
            TFDT_set(RP, fn, 0)                '0000 ad 20010604
        Next

        '20001219 add******************************
        DO_EN(id) = RP - 1                              '20000903 upd
        '20001219**********************************

        '0000 add 20010604
        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(ly, RP, fn, 0)

        ' F=0 ends the sequence: undo is registered and the working arrays are cleared.
        If (F = 0) Then
            Select Case mn
                Case 1  '01.06.20
                    msg = UpgradeUtility.ResourcesGetString(8378)
                Case 2  '01.06.20
                    msg = UpgradeUtility.ResourcesGetString(8370)
            End Select

            '20001219 upd*********************************

            If (cm = 0) Then
                Call UNDO_REG_ADD(id)       '0000 ad 20010304
            Else
                UNDO_REG_DELADD(cm, id)
            End If

            ' Resetting to one slot each means the next sequence starts with empty range and undo
            ' tables.
            ReDim DO_ST(1)
            ReDim DO_EN(1)

            ReDim SEL_SP(1)
            ReDim SEL_EP(1)
            ReDim RP_TBL(1)
        End If

        '------------------------------------------------------
        Exit Sub

        '------------------------------------------------------
ER:
        Resume Next
    End Sub
    '======================================================================

    '///////  2003/03/18 現状のSIGNALを設定  //////////////////////////////
    Public Function SetSigFile() As Integer

        Dim i As Long, ii As Long

        ' -1 is returned when no signal is assigned: when NETS(0).X is positive, or when DSigCol
        ' or DSigPic is 0.
        SetSigFile = -1

        'FP修正終端でチェックする
        If (NETS(0).X > 0) Or (DSigCol = 0) Or (DSigPic = 0) Then
            Exit Function
        End If

        ' An existing entry matches only if its CNT equals RP_TBL_CNT+1 and every rpt(ii) equals
        ' RP_TBL(ii).p(0..4) field by field; any mismatch moves on to the next entry.
        For i = 1 To SigTbl(0).col        'ver 0.8.18X4k2.8
            If SigTbl(i).CNT <> RP_TBL_CNT + 1 Then
                GoTo SETSIG_10
            End If
            For ii = 0 To RP_TBL_CNT
                If SigTbl(i).rpt(ii).fid <> RP_TBL(ii).p(0) Then
                    GoTo SETSIG_10
                End If
                If SigTbl(i).rpt(ii).bsr <> RP_TBL(ii).p(1) Then
                    GoTo SETSIG_10
                End If
                If SigTbl(i).rpt(ii).ber <> RP_TBL(ii).p(2) Then
                    GoTo SETSIG_10
                End If
                If SigTbl(i).rpt(ii).psr <> RP_TBL(ii).p(3) Then
                    GoTo SETSIG_10
                End If
                If SigTbl(i).rpt(ii).PER <> RP_TBL(ii).p(4) Then
                    GoTo SETSIG_10
                End If
            Next

            GoTo SETSIG_20

SETSIG_10:
        Next
SETSIG_20:

        ' A match jumps out with i in range; a loop that runs to its end leaves i at
        ' SigTbl(0).col+1, which triggers creation of a new entry.
        If (i <= SigTbl(0).col) Then
            SetSigFile = i
            Exit Function
        End If

        Dim tsg As SigInf

        ' Add 05/28 >>>
        If (SigTbl(0).col = 0) Then
            ' Called with 1 only when the table had no signals before the first one is added.
            Call SetConduction(1S)
        End If
        ' Add 05/28 <<<

        'Index  0 tsg.chk 20030111 US  0->1
        tsg = New SigInf
        ' Entry 0 holds the signal count in col; it is incremented and the Signal table grown to
        ' the new count.
        tsg = SigTbl(0)
        tsg.col = tsg.col + 1
        DataSetLibrary.DataSet.ActiveBoardFile().Signal.SetAt(0, tsg)                            'ver 0.8.18X4k2.8
        DataSetLibrary.DataSet.ActiveBoardFile().Signal.ReDimDatas(True, tsg.col)     'ver 0.8.18X4k2.8

        tsg = New SigInf
        ' The new slot is read back through SigTbl(0).col, so the code relies on SigTbl showing
        ' the count just stored.
        tsg = SigTbl(SigTbl(0).col)
        ' The name holds the new index as five digits; for index 7 it is "SIGNAL00007".
        tsg.SIG = "SIGNAL" & Format(SigTbl(0).col, "00000")
        tsg.col = RGB(128, 128, 128)
        tsg.sid = 0
        tsg.eid = 0
        tsg.SEL = 1
        tsg.clr = 0
        ' CNT is stored as the negative of the RP_TBL entry count, and rpt receives a copy of each
        ' RP_TBL row.
        tsg.CNT = -(RP_TBL_CNT + 1)
        tsg.ReDimRpt(RP_TBL_CNT, False)    '0000
        For ii = 0 To RP_TBL_CNT
            tsg.rpt(ii).fid = RP_TBL(ii).p(0)
            tsg.rpt(ii).bsr = RP_TBL(ii).p(1)
            tsg.rpt(ii).ber = RP_TBL(ii).p(2)
            tsg.rpt(ii).psr = RP_TBL(ii).p(3)
            tsg.rpt(ii).PER = RP_TBL(ii).p(4)
        Next
        tsg.num = 0
        tsg.ReDimCon(0, False)      '0000
        DataSetLibrary.DataSet.ActiveBoardFile().Signal.SetAt(SigTbl(0).col, tsg)               'ver 0.8.18X4k2.8

        Call Disp_Color_Call(-1S)   '未定義色追加

        Call SetConduction(0)

        ' Marks the RP source for redraw; the new signal's index is returned.
        work_dw.RP_SourceReDraw = True

        SetSigFile = SigTbl(0).col

    End Function
    '======================================================================

    Public Sub SetItemKessen(ByRef Index As Short)

        Dim MS As Object
        MS = Nothing

        'M port環境対応 99/02/04
        If CF_Datas.M_USER_SW = 1 And (Index = 390 Or Index = 391) Then
            Call M_USER_ERR()
            Exit Sub
        End If

        ' These indexes are accepted but do nothing.
        Select Case Index
            Case 330    '　・塗り潰し　＊＊＊＊_STD／01.07.02_sktko
                Exit Sub
            Case 410
                Exit Sub    '20001130 add
            Case 510
                Exit Sub    '20001130 add
            Case 210
                Exit Sub    '20001014 add
            Case 430
                Exit Sub    '20001130 add
        End Select

        ' The +GND modes (sub-commands 21 and 22, set by indexes 30 and 125) refuse index 390 with
        ' a beep.
        If ((PTN_SubCmd = 21) Or (PTN_SubCmd = 22)) And (Index = 390) Then
            Call Beep()
            Exit Sub
        End If

        ' Add 02/11/25 >>>
        If ((PTN_SubCmd = 7) Or (PTN_SubCmd = 8)) And (Index = 10) Then
            GoTo SETITEM_END
        End If
        ' Add 02/11/25 <<<

        '2001/03/16 add start ////////////////////////////////////////////////////////

        If (Index <> 390) And (Index <> 391) And (Index <> 910) Then
            If (CheckInterrupt() = False) Then
                Call Beep()
                GoTo SETITEM_END
            End If

            If (NET_PBTN = 1) Then
                Call SetPNetCmd()
            End If
        End If

        '2001/03/16 add end //////////////////////////////////////////////////////////

        PTN_PreCmd = PTN_SubCmd
        Select Case Index
                    ' -------------------------------------------------------------
            Case 10     'マウス入力
                PTN_SubCmd = 1
                ' Add 02/11/22 >>>
            Case 20
                PTN_SubCmd = 11    'スナップモード
                If (drcmod = True) Then
                    drcmod = False
                End If
                ' Add 02/11/22 <<<
                ' -------------------------------------------------------------
            Case 110    'ライン
                PTN_SubCmd = 2
                ' -------------------------------------------------------------
            Case 120    '波状
                PTN_SubCmd = 5
                ' Add 99/12/16 >>>
            Case 130    'ダイアゴナル
                PTN_SubCmd = 12
                ' Add 99/12/16 <<<
            Case 140    '平行
                PTN_SubCmd = 13
                ' Add 00/10/10 >>>
            Case 230    '長方形
                PTN_SubCmd = 6
                ' Add 00/10/10 <<<
                ' -------------------------------------------------------------
            Case 240    '円
                PTN_SubCmd = 9
                ' -------------------------------------------------------------
                ' Add 00/10/14 >>>
            Case 250    '多角形
                PTN_SubCmd = 10
                ' Add 00/10/14 <<<
                ' -------------------------------------------------------------
            Case 310    '消しゴム
                PTN_SubCmd = 52
                ' -------------------------------------------------------------
            Case 320    ' ０２．１０．０１
                ' -------------------------------------------------------------
                ' Add 01/02/02 >>>
                PTN_SubCmd = 79
                ' Add 01/02/02 <<<
            Case 420     '再ネット               ver 0.8.17D9k
                ' Sub-command 74 is set only while NetUpdateAll runs, then the previous one is
                ' restored.
                PTN_SubCmd = 74                 'ver 0.8.17D9k
                Call NetUpdateAll()             'ver 0.8.21k
                PTN_SubCmd = PTN_PreCmd         'ver 0.8.21k
                ' Add 00/05/30 >>>
            Case 910     'パターン長計測
                ' Index 910 closes the pattern-length form and exits without changing PTN_SubCmd
                ' back or on.
                Call Viewer_Datas.frmPTN_PatLen.Close()          'ver 0.8.18J
                Exit Sub                            'ver 0.8.18J
                ' Add 00/05/30 <<<
            Case 998    'ネット表示
                PTN_SubCmd = 4
                ' The form is kept in MS and shown after the Select, once PTN_SubCmd is set to 4.
                MS = frmSig
                ' Add 01/10/13 （弱い一致機能を追加）>>>
            Case 999    '弱い一致
                PTN_SubCmd = 3
                ' Add 01/10/13 （弱い一致機能を追加）<<<
            Case 30     '円　+GND
                PTN_SubCmd = 21
                ' Edit 02/02/07 ---------------------------------------------->>>
                'formまでの型不一致発生
                GLOBAL_Renamed.WindowShow(frmPTN_ETC, MIRACLE_1)
                ' Edit 02/02/07 ----------------------------------------------<<<

            Case 125    '波状　＋　ＧＮＤ
                PTN_SubCmd = 22
                GLOBAL_Renamed.WindowShow(frmPTN_ETC, MIRACLE_1)
        End Select
        '00.02.02
        If (Index = 998) Then
            ' Edit 02/02/07 ---------------------------------------------->>>
            Call GLOBAL_Renamed.WindowShow(MS, MIRACLE_1)
            ' Edit 02/02/07 ----------------------------------------------<<<
        End If
SETITEM_END:
    End Sub

    '****************************************************************************
    '
    '    機能      : Drawusingの下請け
    '    返り値    :
    '    機能説明  :
    '    その他    :
    '****************************************************************************
    Public Sub DrawFragClear()
        ' Clears deflgm, which the routine's header links to Drawusing.
        deflgm = False
    End Sub

    Public Sub mnuSCut0_50_Set(ByRef NowP As Integer, ByVal NextP As Integer)
    End Sub

    '----------------------------------------------------------------------------------

    Private Sub P_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Module
