' Wraps native check, routing, extent and net-passage routines as CppFacade members so callers can
' reach them through the DataSet. Most wrappers first flush data to the native side through the
' command manager, either with ExecuteCppSend or with named send commands such as CppSendApt and
' CppSendStack. They then call the native routine, passing Nothing in the leading slots and the
' caller's arguments after them. Results come back through ByRef parameters, and the native
' integer result is returned unchanged. The progress, taper-table, layer-mode and block-color
' members call straight through with no send step.
Option Strict On
Imports Common
Imports Common.LOGCELL_MODULE
Imports Common.BOARD_HAISEN
Imports Common.TEXTIN_MODULE
Imports Common.Bee_Const
Imports Common.DRC_ERRDT_MODULE
Imports Common.PINCON_MODULE
Imports Common.CUTOTD_MODULE
Imports Common.DCAPT_MODULE
Imports Common.PAD_MODULE
Imports Common.VecTBl_MODULE
Imports Common.BFIndex_MODULE
Imports Common.TFDATA_MODULE
Imports Common.TFIndex_MODULE
Imports Common.CLIB_MODULE
Imports Common.STAPLE_MODULE
Imports Common.Structures_MODULE
Imports Common.WIRE_MODULE
Imports Common.SUBH_MODULE
Imports Common.HISTORY_MODULE
Imports Common.HEADER_MODULE
Imports Common.ParaPad_MODULE
Imports Common.SilkDT_MODULE
Imports Common.SILKPARA_MODULE
Imports Common.CapParaClass_Parameter
Imports Common.AutoRoot_MODULE
Imports Common.RatsNest_MODULE
Imports Common.NETPARA_MODULE

Partial Public Class CppFacade
#Region "クリアランス・スペース・ランド検証 解析時の外部設定"
    ''' <summary>
    '''DRC SLK用API スレッド利用不可
    ''' </summary>
    Public Function CppDrcSpcSilk(ByRef PRM As SILKPARA, ByRef ect As Integer, ByVal lx As Single, ByVal ly As Single, ByVal hx As Single, ByVal hy As Single) As Integer
        '//-----[ アクセス カセットデータ( S_TBL/P_TBL ) ]-----
        DataSet.Instance.CommandManager.ExecuteCppSend()

        ' The pending C++ send runs first, then seven Nothing slots precede the silk parameters
        ' and the lx,ly to hx,hy rectangle; ect is ByRef, so whatever the native routine writes
        ' into it reaches the caller.
        Return DRCSPC_SLK(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, PRM, ect, lx, ly, hx, hy)
    End Function

    ''' <summary>
    '''クリアランス・スペース・ランド検証 パラメータ転送 SUB()
    ''' </summary>
    ''' スレッド利用不可
    Public Sub CppDrcSpcInx()
        ' Only the CppSendApt and CppSendStack commands run here, in that order, instead of the
        ' full ExecuteCppSend; the native index routine gets both of its slots as Nothing.
        DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendApt)
        DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendStack)
        DRCSPC_INX(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Overload taking a one-dimensional DCD array; it differs from the next overload only in the
    ''' rank of DCD, and both forward the DPP, gap and error arrays untouched after the send.
    ''' </summary>
    Public Function CppDrcChkBatch(ByVal DPP() As DCR_PP, ByVal gap() As Single, ByVal DCD() As Short, ByVal DREED() As Common.DRC_ERRDT_MODULE.DRC_ERRDT) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCCHK_BATCH(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DPP, gap, DCD, DREED)
    End Function
    Public Function CppDrcChkBatch(ByVal DPP() As DCR_PP, ByVal gap() As Single, ByVal DCD(,) As Short, ByVal DREED() As Common.DRC_ERRDT_MODULE.DRC_ERRDT) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()

        Return DRCCHK_BATCH(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DPP, gap, DCD, DREED)
    End Function
    ''' <summary>
    ''' Single-DPP form with a two-dimensional gap table plus clip, area and signal lists; svia
    ''' defaults to 0 when omitted and is passed as the last native argument.
    ''' </summary>
    Public Function CppDrcChkBatch(ByRef DPP As DCR_PP, ByVal gap(,) As Single, ByVal DCD(,) As Short, ByVal clip As Integer, ByVal narea As Integer, ByVal area() As VecTbl, ByVal nsig As Integer, ByVal SIG() As RecTbl, Optional ByVal svia As Integer = 0) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCCHK_BATCH(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DPP, gap, DCD, clip, narea, area, nsig, SIG, svia)
    End Function

    ''' <summary>
    ''' Takes the same arguments as the single-DPP batch check minus svia, plus ByRef minlen, so the
    ''' value the native routine writes there reaches the caller.
    ''' </summary>
    Public Function CppDRCMINLEN_GET(ByRef DPP As DCR_PP, ByVal gap(,) As Single, ByVal DCD(,) As Short, ByVal clip As Integer, ByVal narea As Integer, ByVal area() As VecTbl, ByVal nsig As Integer, ByVal SIG() As RecTbl, ByRef minlen As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMINLEN_GET(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DPP, gap, DCD, clip, narea, area, nsig, SIG, minlen)
    End Function

    ''' <summary>
    ''' Uses the DCR2_PP structure and a layer byte; the send step runs before the native call so
    ''' the check sees the flushed data.
    ''' </summary>
    Public Function CppDrcChkBachkSp(ByRef DPP As DCR2_PP, ByVal Lay As Byte) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCCHK_BCHSP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DPP, Lay)
    End Function

        ''' <summary>
        ''' グループ処理中止 フラグの設定 関数       
        ''' 一括抵抗削除中止処理フラグ設定
        ''' </summary>
    Public Sub CppDrcPgs_Cancel()
        ' Calls the native cancel routine directly, without any send step.
        DRCPGS_CANCEL()
    End Sub

        ''' <summary>
        ''' 指定されたグループ処理の初期化 関数
        '''   内部制御パラメータ初期化
        '''    返り値 : 0= 常に正常                            
        ''' </summary>
        ''' <param name="index">(I )int : プログレスバーインデックス</param>
        Public Sub CppDrcPgs_Reset(ByVal index As Integer)
            ' The index selects which progress counter the native side resets.
            DRCPGS_RESET(index)
        End Sub

        ''' <summary>
        ''' グループ処理の進捗状況取得 関数
        ''' </summary>
        ''' <param name="index">(I )int    : プログレスバーインデックス</param>
        ''' <param name="max">( O)int*   : 総数</param>
        ''' <param name="now">( O)int*   : 現在数</param>
        Public Sub CppDrcPgs_Get(ByVal index As Integer, ByRef max As Integer, ByRef now As Integer)
            ' max and now are ByRef, so the native totals for that progress index land in the
            ' caller's variables; for example max=200 and now=50 means a quarter of the group is
            ' done.
            DRCPGS_GET(index, max, now)
        End Sub

        ''' <summary>
        ''' ＤＲＣ チェック パートテーパーテーブルセット
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CppDrcTprSet() As Integer
            ' Hands the layout module's TP_TBL straight to the native routine with no send step,
            ' so that table must already be filled before this call.
            Return DRCCHK_TPSET(FilePackage.FileLyoutModule.TP_TBL)
        End Function

    ''' <summary>
    ''' スポット部検証 関数
    ''' </summary>
    ''' <param name="tp">0=検証(クリア,ランドスペース)  1=自動修正</param>
    ''' <param name="wkTFIndex">TFIndex(I )wkTFIndex[]  : 図形の登録位置情報(TFdata)</param>
    ''' <param name="wkTFDATA">TFdata( O)wkTFDATA[]   : ファイル内容buff</param>
    ''' <param name="CNT">Int   (I )-1 固定データ作成用</param>
    ''' <param name="rctb">( O)    : フォールトデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CppDrcChkSpData(ByVal tp As Byte, ByVal wkTFIndex() As TFIndex, ByRef wkTFDATA As TFDATA, ByVal CNT As Integer, ByRef rctb As RecTbl) As Integer
            ''//---- 各データ
        DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendBfdata)
        ' Runs the Bfdata, Apt, Stack and Layer sends one after another; unlike most wrappers
        ' here, this path does not call ExecuteCppSend.
        DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendApt)
        DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendStack)
        DataSet.Instance().CommandManager.Execute(Command.CommandKey.CppSendLayer)
        ' The Tfix and TfdtAll commands are only registered with Add here, not run through
        ' Execute, while the caller's own TFIndex and TFDATA buffers go straight to the native
        ' routine.
        DataSet.Instance.CommandManager.Add(New Command.CppSendTfix)
        DataSet.Instance.CommandManager.Add(New Command.CppSendTfdtAll)

        ' tp selects checking (0) or auto-correction (1) per the summary, CNT of -1 is the
        ' fixed-data case, and rctb receives the fault record through ByRef.
        Return DRCCHK_SPDATA(tp, wkTFIndex, wkTFDATA, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function

    ''' <summary>
    ''' The four CppDrcChkTemp overloads cover each pairing of a single TFDATA or a TFDATA array
    ''' with a single ByRef TRecTbl or a TRecTbl array; all four run the send step and forward
    ''' identically, so overload resolution alone picks the form.
    ''' </summary>
    Public Function CppDrcChkTemp(ByVal wkTFDATA2 As TFDATA, ByVal CNT As Integer, ByRef rec As Common.TRecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return DRCCHK_TEMP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkTFDATA2, CNT, rec, tp)
        End Function
    Public Function CppDrcChkTemp(ByVal wkTFDATA2() As TFDATA, ByVal CNT As Integer, ByRef rec As Common.TRecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return DRCCHK_TEMP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkTFDATA2, CNT, rec, tp)
        End Function
    Public Function CppDrcChkTemp(ByVal wkTFDATA2 As TFDATA, ByVal CNT As Integer, ByVal rec() As Common.TRecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return DRCCHK_TEMP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkTFDATA2, CNT, rec, tp)
        End Function
    Public Function CppDrcChkTemp(ByVal wkTFDATA2() As TFDATA, ByVal CNT As Integer, ByVal rec() As Common.TRecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return DRCCHK_TEMP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkTFDATA2, CNT, rec, tp)
        End Function
        ''' <summary>
        ''' Like CppDrcChkTemp, but it returns through a RecTbl instead of a TRecTbl and calls
        ''' DRCCHK_TEMP2.
        ''' </summary>
        Public Function CppDrcChkTemp2(ByVal wkTFDATA2 As TFDATA, ByVal CNT As Integer, ByRef rec As Common.RecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return DRCCHK_TEMP2(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkTFDATA2, CNT, rec, tp)
        End Function
        Public Function CppDrcPshExec(ByVal dt() As TFDATA, ByVal ct As Integer, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single, ByRef mct As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' ox and oy are Double while GX and GY are Single, and all four pass unchanged; mct is
            ' ByRef, so a value the native routine writes there reaches the caller.
            Return DRCPSH_EXEC(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dt, ct, ox, oy, GX, GY, mct)
        End Function

        Public Function CppAutoRoute(ByRef DRCM As DCR_MP, ByRef gap(,,) As Single, ByRef DCD(,,) As Short, ByRef AutoPara As AutoRoot) As Integer
            ' The managed AutoRoot parameters are copied into a fresh AutoRoot_Declare: Initialize
            ' runs first, then FromManagedData fills it from AutoPara before it is handed to the
            ' native router.
            Dim autoPato As New AutoRoot_Declare
            autoPato.Initialize()
            autoPato.FromManagedData(AutoPara)
            DataSet.Instance.CommandManager.ExecuteCppSend()
            ' Here the nets send runs after the general send, the reverse of the net-passage
            ' wrappers below, and the native call gets eight leading Nothing slots instead of
            ' seven.
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendNets)
            Return AUTO_ROOT(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DRCM, gap, DCD, autoPato)
        End Function
        ''' <summary>
        ''' 対象レイに関して限定的な全体外形を求めます
        ''' </summary>
        ''' <param name="lay">レイアウト</param>
        ''' <param name="lx">外形左下X</param>
        ''' <param name="ly">外形左下Y</param>
        ''' <param name="hx">外形右上X</param>
        ''' <param name="hy">外形右上Y</param>
        ''' <param name="fg">未使用</param>
        ''' <remarks>cppから直接呼べます</remarks>
        Public Function CppLayMinMax(ByVal lay As Short, ByRef lx As Double, ByRef ly As Double, ByRef hx As Double, ByRef hy As Double, ByVal fg As Byte) As Integer
            ' fg is documented as unused but is still forwarded; lx, ly, hx and hy are ByRef
            ' Doubles that receive the lower-left and upper-right corners.
            DataSet.Instance.CommandManager.ExecuteCppSend()
            Return LayMinMax(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, lay, lx, ly, hx, hy, fg)
        End Function

        ''' <summary>
        ''' 情報ファイルから読み込まれた外形データに基づく外形情報を更新します。
        ''' </summary>
        ''' <remarks>cppから直接呼べます</remarks>
        Public Sub CppDataMinMax()
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' Only the seven Nothing slots are passed, so the native routine works solely on the
            ' data just sent.
            Call DataMinMax(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Sub

        Public Function CppAdjustRLine(ByVal FR1 As Integer, ByVal TO1 As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' Unlike the check calls, the native adjust routine takes a single leading Nothing
            ' before the FR1 to TO1 range.
            Return COM_AdjustRLine(Nothing, FR1, TO1)
        End Function

        Public Function CppDrcClsPsg(ByVal NO As Integer, ByVal st() As Single, ByVal ed() As Single) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' NO and the Single arrays st and ed are handed over as they are, after the send step.
            Return DRCCLS_PSG(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, NO, st, ed)
        End Function

        Public Function CppDrcUpdPsgRctb(ByVal cr As Integer, ByVal rt As RecTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' The update and pick wrappers that follow share the same send-then-call shape, with
            ' the record, index and tp values placed after seven Nothing slots.
            Return DRCUPD_PSGRCTB(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, cr, rt, tp)
        End Function

        Public Function CppDrcUpdPsgCntb(ByVal cc As Integer, ByVal cn As ConTbl, ByVal tp As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            Return DRCUPD_PSGCNTB(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, cc, cn, tp)
        End Function

        Public Function CppDrcPckPsg(ByVal rp As RecTbl, ByVal cp As Integer, ByVal ce As Integer) As Integer
            DataSet.Instance.CommandManager.ExecuteCppSend()

            Return DRCPCK_PSG(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rp, cp, ce)
        End Function

        Public Function CppNetRatPsgGet(ByVal id As Short, ByVal sid As Integer, ByVal eid As Integer, ByVal ncol As NColTbl, ByVal nNETC As Short, ByVal rbuf As RatsNest, ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc As RecTbl, ByVal SG As String) As Integer
            ' Nets are sent before the general send; the native routine gets Nothing in the nets
            ' slot and in all seven trailing slots, so it works from the sent data.
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendNets)
            DataSet.Instance.CommandManager.ExecuteCppSend()

            Return NETRAT_PSGGET(Nothing, id, sid, eid, ncol, nNETC, rbuf, fg, tp, vg, rc, SG, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Function

        ''' <summary>
        ''' This overload skips both the nets send and ExecuteCppSend and runs only the Apt, Stack
        ''' and Layer sends; it passes the caller's nets, TFIndex, TFDATA, BFIndex and second TFDATA
        ''' arrays directly, leaving only the last three slots as Nothing.
        ''' </summary>
        Public Function CppNetRatPsgGet(ByVal wkNETS() As NETPARA, ByVal id As Short, ByVal sid As Integer, ByVal eid As Integer, ByVal ncol As NColTbl, ByVal nNETC As Short, ByVal rbuf As RatsNest, ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc As RecTbl, ByVal SG As String, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA) As Integer
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendApt)
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendStack)
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendLayer)

            Return NETRAT_PSGGET(wkNETS, id, sid, eid, ncol, nNETC, rbuf, fg, tp, vg, rc, SG, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, Nothing, Nothing, Nothing)
        End Function

        Public Function CppNetRatPsgGet2(ByVal id As Short, ByVal sid As Integer, ByVal eid As Integer, ByVal ncol As NColTbl, ByVal nNETC As Short, ByVal rbuf As RatsNest, ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc As RecTbl, ByVal rn As Integer, ByVal SG As String) As Integer
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendNets)
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' Same as the first CppNetRatPsgGet, but it calls NETRAT_PSGGET2 with the extra rn
            ' value placed before SG.
            Return NETRAT_PSGGET2(Nothing, id, sid, eid, ncol, nNETC, rbuf, fg, tp, vg, rc, rn, SG, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Function

        Public Function CppNetUpdPsgCon(ByVal sr As Integer, ByVal er As Integer) As Integer
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendNets)
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' sr and er go in the second and third slots, and the remaining seven are Nothing.
            Return NETUPD_PSGCON(Nothing, sr, er, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Function

        Public Function CppNetUpdPsgAll() As Integer
            DataSet.Instance.CommandManager.Execute(Command.CommandKey.CppSendNets)
            DataSet.Instance.CommandManager.ExecuteCppSend()

            ' Whole-set variant of the update above, with no range arguments.
            Return NETUPD_PSGALL(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Function
#End Region

        Public Sub CppSetLayerMode(ByVal lay() As Integer, ByVal alay() As Integer)
            ' The layer-mode and block-color members pass straight through to the native routines
            ' with no send step.
            COM_SetLayerMode(lay, alay)
        End Sub

        Public Sub CppClearLayerMode()
            COM_ClearLayerMode()
        End Sub

        Public Sub CppSetBlockColor(ByVal c As Integer)
            COM_SetBlockColor(c)
        End Sub

        Public Sub CppResetBlockColor()
            COM_ResetBlockColor()
        End Sub
End Class
